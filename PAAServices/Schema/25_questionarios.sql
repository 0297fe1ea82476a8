-- The questionnaires of each school year, their questions and answer options, and the short
-- captions of the questions.
CREATE TABLE IF NOT EXISTS Questionario (
    AnoLetivo INT NOT NULL,
    Codigo VARCHAR(100) NOT NULL,
    Nome VARCHAR(300) NOT NULL DEFAULT '',
    Ordem INT NOT NULL DEFAULT 0,
    PRIMARY KEY (AnoLetivo, Codigo)
);

CREATE TABLE IF NOT EXISTS Pergunta (
    AnoLetivo INT NOT NULL,
    IdQuestionario VARCHAR(100) NOT NULL,
    Id VARCHAR(100) NOT NULL,
    Texto TEXT NULL,
    ToolTip TEXT NULL,
    TipoDeResposta INT NOT NULL DEFAULT 0,
    Ordem INT NOT NULL DEFAULT 0,
    Ativo TINYINT(1) NOT NULL DEFAULT 1,
    RespostaObrigatoria TINYINT(1) NOT NULL DEFAULT 0,
    PodeSerApagado TINYINT(1) NOT NULL DEFAULT 0,
    PodeSerDesativada TINYINT(1) NOT NULL DEFAULT 1,
    PodeSerEditadaPosAprovacao TINYINT(1) NOT NULL DEFAULT 0,
    IDAssociacao VARCHAR(100) NOT NULL DEFAULT '',
    IDLigacaoPergunta VARCHAR(100) NOT NULL DEFAULT '',
    LigacaoRepostaPergunta TEXT NULL,
    PRIMARY KEY (AnoLetivo, IdQuestionario, Id)
);

CREATE TABLE IF NOT EXISTS OpcaoResposta (
    AnoLetivo INT NOT NULL,
    IdQuestionario VARCHAR(100) NOT NULL,
    IdPergunta VARCHAR(100) NOT NULL,
    Ordem INT NOT NULL,
    Id VARCHAR(500) NOT NULL DEFAULT '',
    Valor TEXT NULL,
    Ativo TINYINT(1) NOT NULL DEFAULT 1,
    PodeAlterar TINYINT(1) NOT NULL DEFAULT 1,
    PRIMARY KEY (AnoLetivo, IdQuestionario, IdPergunta, Ordem)
);

CREATE TABLE IF NOT EXISTS AbreviaturaQuestao (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdQuestao VARCHAR(100) NOT NULL,
    Designacao VARCHAR(300) NOT NULL DEFAULT '',
    UNIQUE KEY UX_AbreviaturaQuestao (IdQuestao)
);
