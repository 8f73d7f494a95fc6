-- Estados y municipios (EMCL).

CREATE TABLE EMCLEstados (
    [Pais] varchar(3) NOT NULL,
    [Estado] varchar(3) NOT NULL PRIMARY KEY,
    [Nombre] varchar(100) NOT NULL);

CREATE TABLE EMCLMunicipios (
    [Estado] varchar(3) NOT NULL,
    [Municipio] varchar(3) NOT NULL,
    [Nombre] varchar(100) NOT NULL,
    PRIMARY KEY ([Estado], [Municipio]));
