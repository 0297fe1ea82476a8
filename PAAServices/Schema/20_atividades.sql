-- Activities (proposals) of the annual plans, their history, attachments and image, the
-- evaluations (dinamizadores, other participants, students) and the answers of all of them.
CREATE TABLE IF NOT EXISTS Atividade (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdPlanoAnual INT NOT NULL,
    AnoLetivo INT NOT NULL,
    Numero INT NOT NULL DEFAULT 0,
    IdUtilizador INT NOT NULL DEFAULT 0,
    NomeUtilizador VARCHAR(300) NOT NULL DEFAULT '',
    Estado INT NOT NULL DEFAULT 0,
    Publicado TINYINT(1) NOT NULL DEFAULT 0,
    Plurianual TINYINT(1) NOT NULL DEFAULT 0,
    Locked TINYINT(1) NOT NULL DEFAULT 0,
    Deleted TINYINT(1) NOT NULL DEFAULT 0,
    CreatedOn DATETIME NULL,
    IdMotivoCancelamento INT NOT NULL DEFAULT 0,
    MotivoCancelamentoText TEXT NULL,
    IdUtilizadorCancelamento INT NOT NULL DEFAULT 0,
    IdUtilizadorDevolucao INT NOT NULL DEFAULT 0,
    MotivoDevolucaoText TEXT NULL,
    KEY IX_Atividade_Plano (IdPlanoAnual),
    KEY IX_Atividade_Ano (AnoLetivo),
    KEY IX_Atividade_Motivo (IdMotivoCancelamento)
);

CREATE TABLE IF NOT EXISTS Resposta (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Origem TINYINT NOT NULL,
    IdOrigem INT NOT NULL,
    IdPergunta VARCHAR(100) NOT NULL,
    Ordem INT NOT NULL DEFAULT 0,
    IdOpcao VARCHAR(500) NULL,
    ValorText LONGTEXT NULL,
    KEY IX_Resposta_Origem (Origem, IdOrigem),
    KEY IX_Resposta_Pergunta (IdPergunta)
);

CREATE TABLE IF NOT EXISTS AtividadeHistorico (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdAtividade INT NOT NULL,
    Data DATETIME NOT NULL,
    Utilizador VARCHAR(300) NOT NULL DEFAULT '',
    Descricao TEXT NULL,
    EstadoAnterior INT NOT NULL DEFAULT 0,
    EstadoNovo INT NOT NULL DEFAULT 0,
    KEY IX_AtividadeHistorico_Atividade (IdAtividade)
);

CREATE TABLE IF NOT EXISTS AtividadeAnexo (
    IdAtividade INT NOT NULL,
    IdFicheiro INT NOT NULL,
    PRIMARY KEY (IdAtividade, IdFicheiro)
);

CREATE TABLE IF NOT EXISTS AtividadeImagem (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdAtividade INT NOT NULL,
    Nome VARCHAR(300) NOT NULL DEFAULT '',
    Imagem LONGBLOB NULL,
    UNIQUE KEY UX_AtividadeImagem_Atividade (IdAtividade)
);

CREATE TABLE IF NOT EXISTS MotivoCancelamento (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Texto VARCHAR(500) NOT NULL DEFAULT '',
    Ativo TINYINT(1) NOT NULL DEFAULT 1,
    Oficial TINYINT(1) NOT NULL DEFAULT 0
);

-- The official reason whose text the user writes.
INSERT IGNORE INTO MotivoCancelamento (Id, Texto, Ativo, Oficial) VALUES (1, 'Outro', 1, 1);

CREATE TABLE IF NOT EXISTS AvaliacaoDinamizador (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdAtividade INT NOT NULL,
    IdUtilizador INT NOT NULL,
    IdQuestionario VARCHAR(100) NOT NULL DEFAULT '',
    AnoLetivo INT NOT NULL DEFAULT 0,
    Data DATETIME NOT NULL,
    UNIQUE KEY UX_AvaliacaoDinamizador (IdAtividade, IdUtilizador),
    KEY IX_AvaliacaoDinamizador_Utilizador (IdUtilizador)
);

CREATE TABLE IF NOT EXISTS AvaliacaoParticipanteNaoAluno (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdAtividade INT NOT NULL,
    IdUtilizador INT NOT NULL,
    IdQuestionario VARCHAR(100) NOT NULL DEFAULT '',
    AnoLetivo INT NOT NULL DEFAULT 0,
    Data DATETIME NOT NULL,
    UNIQUE KEY UX_AvaliacaoParticipanteNaoAluno (IdAtividade, IdUtilizador)
);

CREATE TABLE IF NOT EXISTS RespostaAluno (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdAtividade INT NOT NULL,
    Processo VARCHAR(50) NOT NULL DEFAULT '',
    AnoLetivo INT NOT NULL DEFAULT 0,
    Data DATETIME NOT NULL,
    KEY IX_RespostaAluno_Atividade (IdAtividade)
);
