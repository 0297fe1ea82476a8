-- Observation texts of the report tables and charts, per school year, kind, period and item.
CREATE TABLE IF NOT EXISTS TextoImpressao (
    AnoLetivo INT NOT NULL,
    TipoTextos INT NOT NULL,
    Periodo INT NOT NULL,
    IdEnum INT NOT NULL,
    TextoDescription LONGTEXT NULL,
    PRIMARY KEY (AnoLetivo, TipoTextos, Periodo, IdEnum)
);
