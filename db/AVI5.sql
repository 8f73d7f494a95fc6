-- Base de datos de la tienda (el nombre que guarda BDD). La crea el servidor al primer uso.
-- Tablas, vistas y procedimientos en el subconjunto de SQL que corre en SQL Server y en el sustituto.

-- Datos generales de la empresa (un solo renglon, Registro = 1)
CREATE TABLE AVI001GEN (
    [Registro] int NOT NULL PRIMARY KEY,
    [Permitir seleccionar almacen] bit NOT NULL DEFAULT 0,
    [ServicioPaginaWeb] bit NOT NULL DEFAULT 0,
    [FechaDeInicioWeb] datetime NULL,
    [PuertoTiendaWeb] varchar(10) NULL,
    [ServicioWebSuspendido] bit NOT NULL DEFAULT 0,
    [MotivoSuspencionWeb] varchar(200) NULL,
    [FechaSuspencionWeb] datetime NULL,
    [CarpetaImagenesWeb] varchar(200) NULL,
    [CarpetaInstructivosPDFWeb] varchar(200) NULL,
    [CarpetaInformacionTecnicaPDFWeb] varchar(200) NULL,
    [CarpetaDeVideoWeb] varchar(200) NULL,
    [PuertoFTPWeb] varchar(10) NULL,
    [UsuarioFTPWeb] varchar(50) NULL,
    [PasswordFTPWeb] varchar(50) NULL,
    [FacturacionDePrueba] bit NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

-- Almacenes o tiendas
CREATE TABLE AVI002ALM (
    [Almacen] int NOT NULL PRIMARY KEY,
    [Nombre] varchar(60) NOT NULL,
    [RFC] varchar(13) NULL,
    [ClaveRegimenFiscal] varchar(3) NULL,
    [noCertificado] varchar(20) NULL,
    [Prefijo] varchar(10) NULL,
    [Ruta de reportes] varchar(200) NULL,
    [Manejar sistema de puntos] bit NOT NULL DEFAULT 0,
    [Vigencia de cotizaciones en dias] int NOT NULL DEFAULT 0,
    [Cotizaciones en hoja o ticket] varchar(1) NOT NULL DEFAULT 'T',
    [Ticket5880] bit NOT NULL DEFAULT 0,
    [ClienteGenerico] int NOT NULL DEFAULT 0,
    [IVA En todos los productos] bit NOT NULL DEFAULT 0,
    [VersionFactura] varchar(5) NOT NULL DEFAULT '4.0',
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

-- Usuarios (Clave es el nombre con que entran) y su grupo
CREATE TABLE AVI003USU (
    [Clave] varchar(20) NOT NULL PRIMARY KEY,
    [Nombre] varchar(60) NOT NULL,
    [Password] varchar(20) NOT NULL,
    [Grupo] int NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

-- Grupos de usuarios
CREATE TABLE AVI004GRU (
    [Grupo] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

-- Autorizaciones de cada grupo sobre la cinta: Relationship 1 pestaña, 2 grupo, 3 opcion
CREATE TABLE AVI005AUT (
    [Grupo] int NOT NULL,
    [Relationship] int NOT NULL,
    [Nombre en el menu] varchar(60) NOT NULL,
    [Autorizado] bit NOT NULL DEFAULT 1,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Grupo], [Relationship], [Nombre en el menu]));

-- Tipo de cambio de cada moneda por fecha
CREATE TABLE AVI006TDM (
    [Moneda] varchar(3) NOT NULL,
    [Fecha] datetime NOT NULL,
    [Valor a la compra] decimal(18,4) NOT NULL,
    [Valor a la venta] decimal(18,4) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Moneda], [Fecha]));

-- Documentos por pagar a proveedores y por cobrar a clientes, con su saldo
CREATE TABLE AVI010CXP (
    [Proveedor] int NOT NULL,
    [Documento] varchar(20) NOT NULL,
    [Fecha de vencimiento] datetime NOT NULL,
    [Saldo] decimal(18,2) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Proveedor], [Documento]));

CREATE TABLE AVI011CXC (
    [Cliente] int NOT NULL,
    [Documento] varchar(20) NOT NULL,
    [Fecha de vencimiento] datetime NOT NULL,
    [Saldo] decimal(18,2) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Cliente], [Documento]));
