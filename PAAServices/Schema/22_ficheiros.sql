-- Stored files: the attachments of activities and of plans.
CREATE TABLE IF NOT EXISTS Ficheiro (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Nome VARCHAR(300) NOT NULL DEFAULT '',
    Descricao TEXT NULL,
    Conteudo LONGBLOB NULL,
    CriadoEm DATETIME NOT NULL
);
