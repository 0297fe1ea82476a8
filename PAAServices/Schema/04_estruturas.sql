-- Pedagogical structures and teams, per school year.
CREATE TABLE IF NOT EXISTS Estrutura (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AnoLetivo INT NOT NULL,
    Nome VARCHAR(300) NOT NULL DEFAULT '',
    Ordem INT NOT NULL DEFAULT 0,
    IdUtilizador INT NOT NULL DEFAULT 0,
    IdUtilizadorCoordenador INT NOT NULL DEFAULT 0,
    Historico LONGTEXT NULL,
    KEY IX_Estrutura_Ano (AnoLetivo)
);

CREATE TABLE IF NOT EXISTS Equipa (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    AnoLetivo INT NOT NULL,
    Nome VARCHAR(300) NOT NULL DEFAULT '',
    Ativo TINYINT(1) NOT NULL DEFAULT 1,
    KEY IX_Equipa_Ano (AnoLetivo)
);

CREATE TABLE IF NOT EXISTS EquipaUtilizador (
    IdEquipa INT NOT NULL,
    IdUtilizador INT NOT NULL,
    PRIMARY KEY (IdEquipa, IdUtilizador)
);
