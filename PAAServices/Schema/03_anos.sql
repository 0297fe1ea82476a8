-- The school calendar: grades, school years, their periods, and the classes with their students.
CREATE TABLE IF NOT EXISTS AnoEscolaridade (
    Id INT NOT NULL PRIMARY KEY,
    NomeReduzido VARCHAR(20) NOT NULL,
    NomeLongo VARCHAR(100) NOT NULL,
    OrdemDeVisualizacao INT NOT NULL
);

CREATE TABLE IF NOT EXISTS AnoLetivo (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AnoLetivoInteiro INT NOT NULL,
    AnoLetivoTexto VARCHAR(20) NOT NULL,
    AlteradoPor VARCHAR(200) NOT NULL DEFAULT '',
    AlteradoEm DATETIME NULL,
    UNIQUE KEY UX_AnoLetivo_Inteiro (AnoLetivoInteiro)
);

-- Momento ids start at 6: ids 1 and 5 are read as the plan's generic / diagnostic text ids by the PAA document.
CREATE TABLE IF NOT EXISTS Momento (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AnoLetivo INT NOT NULL,
    Designacao VARCHAR(200) NOT NULL DEFAULT '',
    Inicio DATETIME NOT NULL,
    Fim DATETIME NOT NULL,
    Ativo TINYINT(1) NOT NULL DEFAULT 1,
    Ordem INT NOT NULL DEFAULT 0,
    KEY IX_Momento_Ano (AnoLetivo)
) AUTO_INCREMENT = 6;

CREATE TABLE IF NOT EXISTS Turma (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AnoLetivo INT NOT NULL,
    Nome VARCHAR(100) NOT NULL DEFAULT '',
    IdAno INT NOT NULL DEFAULT 0,
    IdEscola INT NOT NULL DEFAULT 0,
    App INT NOT NULL DEFAULT 0,
    ExternalID INT NOT NULL DEFAULT 0,
    IdUtilizadorDT INT NOT NULL DEFAULT 0,
    KEY IX_Turma_Ano (AnoLetivo),
    KEY IX_Turma_Externa (ExternalID, App),
    KEY IX_Turma_Escola (IdEscola)
);

CREATE TABLE IF NOT EXISTS AlunoTurma (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTurma INT NOT NULL,
    Processo VARCHAR(50) NOT NULL,
    Nome VARCHAR(300) NOT NULL DEFAULT '',
    KEY IX_AlunoTurma_Turma (IdTurma),
    KEY IX_AlunoTurma_Processo (Processo)
);
