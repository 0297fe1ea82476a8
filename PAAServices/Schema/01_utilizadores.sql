-- Users: full names (the id is the Membership ProviderUserKey), granted profiles, teachers
-- and the keywords shown beside users' names in pickers.
CREATE TABLE IF NOT EXISTS Utilizador (
    Id INT NOT NULL PRIMARY KEY,
    Nome VARCHAR(200) NOT NULL DEFAULT '',
    AlteradoPor VARCHAR(200) NOT NULL DEFAULT '',
    AlteradoEm DATETIME NULL
);

-- One row per user whose profiles were set (also when set to none).
CREATE TABLE IF NOT EXISTS PerfilUtilizador (
    IdUtilizador INT NOT NULL PRIMARY KEY,
    -- Microseconds: compared with the moment a teacher was found deactivated (ProfessoresQueForamDesativados).
    DataAlteracao DATETIME(6) NOT NULL
);

CREATE TABLE IF NOT EXISTS PerfilUtilizadorPerfil (
    IdUtilizador INT NOT NULL,
    IdPerfil INT NOT NULL,
    PRIMARY KEY (IdUtilizador, IdPerfil)
);

CREATE TABLE IF NOT EXISTS Professor (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdUtilizador INT NULL,
    Nome VARCHAR(200) NOT NULL DEFAULT '',
    NomeAbreviado VARCHAR(200) NOT NULL DEFAULT '',
    Nif VARCHAR(20) NOT NULL DEFAULT '',
    BI VARCHAR(30) NOT NULL DEFAULT '',
    Email VARCHAR(200) NOT NULL DEFAULT '',
    Telefone VARCHAR(50) NOT NULL DEFAULT '',
    AlteradoPor VARCHAR(200) NOT NULL DEFAULT '',
    AlteradoEm DATETIME NULL,
    KEY IX_Professor_Nif (Nif),
    KEY IX_Professor_BI (BI),
    KEY IX_Professor_Utilizador (IdUtilizador)
);

CREATE TABLE IF NOT EXISTS UserKeyWord (
    AnoLetivo INT NOT NULL,
    IdUtilizador INT NOT NULL,
    Keywords TEXT NOT NULL,
    PRIMARY KEY (AnoLetivo, IdUtilizador)
);
