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

CREATE TABLE EMCLColonias (
    [Colonia] int NOT NULL PRIMARY KEY,
    [Estado] varchar(3) NULL,
    [Municipio] varchar(3) NULL,
    [Nombre] varchar(100) NOT NULL,
    [CodigoPostal] varchar(5) NULL);
