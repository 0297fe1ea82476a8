-- Infrastructure: the register of the numbered data updates, the key/value store of
-- serialised objects, the daily task log and the audit log.
CREATE TABLE IF NOT EXISTS SchemaUpdate (
    Nome VARCHAR(100) NOT NULL PRIMARY KEY,
    AplicadoEm DATETIME NOT NULL,
    Estado INT NOT NULL,
    Detalhe TEXT NULL
);

CREATE TABLE IF NOT EXISTS ObjectStore (
    Chave VARCHAR(400) NOT NULL PRIMARY KEY,
    Valor LONGTEXT NOT NULL,
    AlteradoEm DATETIME NOT NULL
);

CREATE TABLE IF NOT EXISTS DailyTaskLog (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    TaskId VARCHAR(1000) NOT NULL,
    Data DATE NOT NULL,
    Hora DATETIME NOT NULL,
    KEY IX_DailyTaskLog_Task (TaskId(190), Data)
);

CREATE TABLE IF NOT EXISTS LogEntry (
    Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Grupo VARCHAR(200) NOT NULL,
    Data DATETIME NOT NULL,
    Utilizador VARCHAR(200) NOT NULL DEFAULT '',
    Texto LONGTEXT NOT NULL,
    KEY IX_LogEntry_Grupo (Grupo)
);
