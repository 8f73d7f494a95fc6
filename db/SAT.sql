-- Catalogos del SAT (paises, claves de unidad, bancos, monedas).

CREATE TABLE SATPais (
    [Pais] varchar(3) NOT NULL PRIMARY KEY,
    [Descripcion] varchar(100) NOT NULL,
    [Predeterminado] bit NOT NULL DEFAULT 0);
