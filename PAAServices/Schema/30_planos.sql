-- The annual plans, their objectives, texts and attachments, and the plurianual activities
-- carried from one plan into the next.
CREATE TABLE IF NOT EXISTS PlanoAnual (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AnoLetivo INT NOT NULL,
    Nome VARCHAR(300) NOT NULL DEFAULT '',
    AceitaPropostas TINYINT(1) NOT NULL DEFAULT 0,
    AceitaAvaliacoes TINYINT(1) NOT NULL DEFAULT 0,
    DisponivelParaConsulta TINYINT(1) NOT NULL DEFAULT 0,
    DisponivelParaCalendario TINYINT(1) NOT NULL DEFAULT 0,
    EnviarNotificacoes TINYINT(1) NOT NULL DEFAULT 0,
    EquivalenciasPAA LONGTEXT NULL,
    Inicio1P DATETIME NULL,
    Fim1P DATETIME NULL,
    Inicio2P DATETIME NULL,
    Fim2P DATETIME NULL,
    Inicio3P DATETIME NULL,
    Fim3P DATETIME NULL,
    UNIQUE KEY UX_PlanoAnual_Ano (AnoLetivo)
);

CREATE TABLE IF NOT EXISTS ObjetivoPlanoAnual (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdPlanoAnual INT NOT NULL,
    Sigla VARCHAR(100) NOT NULL DEFAULT '',
    Descricao TEXT NULL,
    Ordem INT NOT NULL DEFAULT 0,
    KEY IX_ObjetivoPlanoAnual_Plano (IdPlanoAnual)
);

-- Layout: 1 = PAA before 2019, 2 = PAA from 2019, 3 = the plan's evaluation.
CREATE TABLE IF NOT EXISTS TextoPlano (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdPlanoAnual INT NOT NULL,
    Layout TINYINT NOT NULL,
    IdTipoTexto INT NOT NULL DEFAULT 0,
    IdMomento INT NOT NULL DEFAULT 0,
    TituloText TEXT NULL,
    TextoText LONGTEXT NULL,
    KEY IX_TextoPlano_Plano (IdPlanoAnual)
);

CREATE TABLE IF NOT EXISTS AnexoPlano (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdPlanoAnual INT NOT NULL,
    IdFicheiro INT NOT NULL,
    Publicar TINYINT(1) NOT NULL DEFAULT 0,
    DataPublicacao DATETIME NULL,
    KEY IX_AnexoPlano_Plano (IdPlanoAnual)
);

CREATE TABLE IF NOT EXISTS PropostaPlurianualRecuperada (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AnoLetivo INT NOT NULL,
    IdAtividadeOrigem INT NOT NULL,
    IdAtividadeNew INT NOT NULL,
    KEY IX_PropostaPlurianualRecuperada_Ano (AnoLetivo)
);
