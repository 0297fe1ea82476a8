-- The licence of each major version, as the login form stores it.
CREATE TABLE IF NOT EXISTS Licenca (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Versao INT NOT NULL,
    LicencaValue LONGTEXT NOT NULL,
    KEY IX_Licenca_Versao (Versao)
);
