-- Catalogos del SAT (paises, claves de unidad, bancos, monedas).

CREATE TABLE SATPais (
    [Pais] varchar(3) NOT NULL PRIMARY KEY,
    [Descripcion] varchar(100) NOT NULL,
    [Predeterminado] bit NOT NULL DEFAULT 0);

CREATE TABLE SATClaveUnidad (
    [ClaveUnidad] varchar(3) NOT NULL PRIMARY KEY,
    [Nombre] varchar(100) NOT NULL,
    [Descripcion] varchar(500) NULL,
    [Nota] varchar(500) NULL,
    [InicioVigencia] datetime NULL,
    [FinVigencia] datetime NULL,
    [Simbolo] varchar(20) NULL,
    [Predeterminado] bit NOT NULL DEFAULT 0);

CREATE TABLE SATBancos (
    [Banco] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [RazonSocial] varchar(200) NULL);

CREATE TABLE SATMoneda (
    [Moneda] varchar(3) NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL);

CREATE TABLE SATRegimenFiscal (
    [ClaveRegimenFiscal] varchar(3) NOT NULL PRIMARY KEY,
    [Descripcion] varchar(200) NOT NULL);
