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
    [ClaveRegimenFiscal] varchar(3) NOT NULL DEFAULT '',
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
    [Password del certificado] varchar(100) NULL,
    [CodigoPostal] varchar(5) NULL,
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
    [Fecha] datetime NULL,
    [Importe] decimal(18,2) NOT NULL DEFAULT 0,
    [Fecha de vencimiento] datetime NOT NULL,
    [Saldo] decimal(18,2) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Proveedor], [Documento]));

-- Cada credito de un cliente nace de una venta a credito (Almacen, Caja, Operacion)
CREATE TABLE AVI011CXC (
    [Credito] int NOT NULL PRIMARY KEY,
    [Cliente] int NOT NULL,
    [Documento] varchar(20) NOT NULL,
    [Almacen] int NULL,
    [Caja] int NULL,
    [Operacion] int NULL,
    [Fecha] datetime NULL,
    [Importe] decimal(18,2) NOT NULL DEFAULT 0,
    [Fecha de vencimiento] datetime NOT NULL,
    [Saldo] decimal(18,2) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

-- Catalogos de clasificacion de productos
CREATE TABLE AVI007DEP (
    [Departamento] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Observaciones] varchar(200) NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI008FAM (
    [Departamento] int NOT NULL,
    [Familia] int NOT NULL,
    [Descripcion] varchar(60) NOT NULL,
    [Observaciones] varchar(200) NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Departamento], [Familia]));

CREATE TABLE AVI009PRE (
    [Presentacion] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Permite fracciones] bit NOT NULL DEFAULT 0,
    [Permitir cambiar cantidad de producto] bit NOT NULL DEFAULT 0,
    [Permitir cambiar importe del producto] bit NOT NULL DEFAULT 0,
    [Permitir cambiar descripcion del producto] bit NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI013MAR (
    [Marca] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI039COL (
    [Color] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Color abreviado] varchar(5) NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI046TAL (
    [Talla] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Medida abreviada] varchar(5) NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

-- Proveedores y clientes, con sus vistas de datos completos
CREATE TABLE AVI016PRV (
    [Proveedor] int NOT NULL PRIMARY KEY,
    [Empresa] varchar(100) NOT NULL,
    [RFC] varchar(13) NULL,
    [Nombre] varchar(100) NULL,
    [Calle] varchar(100) NULL,
    [noExterior] varchar(10) NULL,
    [noInterior] varchar(10) NULL,
    [Pais] varchar(3) NULL,
    [Estado] varchar(3) NULL,
    [Municipio] varchar(3) NULL,
    [Colonia] varchar(100) NULL,
    [Localidad] varchar(100) NULL,
    [CodigoPostal] varchar(5) NULL,
    [Referencia] varchar(200) NULL,
    [Pagina WEB] varchar(100) NULL,
    [eMail] varchar(100) NULL,
    [Telefono1] varchar(20) NULL,
    [Telefono2] varchar(20) NULL,
    [Fax] varchar(20) NULL,
    [Movil] varchar(20) NULL,
    [Condicion del credito] varchar(20) NULL,
    [Plazo del credito] int NOT NULL DEFAULT 0,
    [Periodo de tiempo] int NOT NULL DEFAULT 0,
    [Ultima compra] datetime NULL,
    [Banco] int NOT NULL DEFAULT 0,
    [Numero de cuenta] varchar(20) NULL,
    [Clabe bancaria] varchar(18) NULL,
    [Bitacora] varchar(500) NULL,
    [Activo] bit NOT NULL DEFAULT 1,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI017CLI (
    [Cliente] int NOT NULL PRIMARY KEY,
    [Nombre] varchar(100) NOT NULL,
    [Calle] varchar(100) NULL,
    [noExterior] varchar(10) NULL,
    [noInterior] varchar(10) NULL,
    [RFC] varchar(13) NULL,
    [Pais] varchar(3) NULL,
    [Estado] varchar(3) NULL,
    [Municipio] varchar(3) NULL,
    [Colonia] varchar(100) NULL,
    [Localidad] varchar(100) NULL,
    [CodigoPostal] varchar(5) NULL,
    [Referencia] varchar(200) NULL,
    [Telefono] varchar(20) NULL,
    [Extension] varchar(10) NULL,
    [Movil] varchar(20) NULL,
    [e-mail1] varchar(100) NULL,
    [e-mail2] varchar(100) NULL,
    [Limite de credito] decimal(18,2) NOT NULL DEFAULT 0,
    [Lista de precios asignada] int NOT NULL DEFAULT 0,
    [Activo] bit NOT NULL DEFAULT 1,
    [Enviar factura por correo] bit NOT NULL DEFAULT 0,
    [Enviar xml por correo] bit NOT NULL DEFAULT 0,
    [UsoCFDI] varchar(4) NULL,
    [ClaveRegimenFiscal] varchar(3) NULL,
    [Puntos acumulados] decimal(18,2) NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

-- Periodos de tiempo del credito de proveedores
CREATE TABLE AVI018PDT (
    [Periodo de tiempo] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(30) NOT NULL,
    [Equivalencia en dias] int NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

GO
CREATE VIEW vwProveedoresDatosCompletos AS
SELECT p.[Proveedor], p.[Empresa], p.[RFC], p.[Nombre], p.[Calle], p.[noExterior], p.[noInterior],
    p.[Pais], pa.[Descripcion] AS [NombrePais], p.[Estado], e.[Nombre] AS [NombreEstado],
    p.[Municipio], m.[Nombre] AS [NombreMunicipio], p.[Colonia], p.[Localidad], p.[CodigoPostal],
    p.[Referencia], p.[Pagina WEB], p.[eMail], p.[Telefono1], p.[Telefono2], p.[Fax], p.[Movil],
    p.[Condicion del credito], p.[Plazo del credito], p.[Periodo de tiempo], t.[Descripcion] AS [DescripcionPDT],
    t.[Equivalencia en dias], p.[Ultima compra], p.[Banco], b.[Descripcion] AS [NombreBanco],
    p.[Numero de cuenta], p.[Clabe bancaria], p.[Bitacora], p.[Activo], p.[Usuario], p.[Fecha de actualizacion]
FROM AVI016PRV p
    LEFT JOIN SAT.dbo.SATPais pa ON pa.[Pais] = p.[Pais]
    LEFT JOIN EMCL.dbo.EMCLEstados e ON e.[Estado] = p.[Estado]
    LEFT JOIN EMCL.dbo.EMCLMunicipios m ON m.[Estado] = p.[Estado] AND m.[Municipio] = p.[Municipio]
    LEFT JOIN AVI018PDT t ON t.[Periodo de tiempo] = p.[Periodo de tiempo]
    LEFT JOIN SAT.dbo.SATBancos b ON b.[Banco] = p.[Banco];

GO
CREATE VIEW vwClientesDatosCompletos AS
SELECT c.[Cliente], c.[Nombre], c.[Calle], c.[noExterior], c.[noInterior], c.[RFC],
    c.[Pais], pa.[Descripcion] AS [NombrePais], c.[Estado], e.[Nombre] AS [NombreEstado],
    c.[Municipio], m.[Nombre] AS [NombreMunicipio], c.[Colonia] AS [NombreColonia], c.[Localidad] AS [NombreLocalidad],
    c.[CodigoPostal], c.[Referencia], c.[Telefono], c.[Extension], c.[Movil], c.[e-mail1], c.[e-mail2],
    c.[Limite de credito], c.[Lista de precios asignada], c.[Activo], c.[Enviar factura por correo],
    c.[Enviar xml por correo], c.[UsoCFDI], c.[ClaveRegimenFiscal], r.[Descripcion] AS [RegimenFiscal],
    c.[Usuario], c.[Fecha de actualizacion]
FROM AVI017CLI c
    LEFT JOIN SAT.dbo.SATPais pa ON pa.[Pais] = c.[Pais]
    LEFT JOIN EMCL.dbo.EMCLEstados e ON e.[Estado] = c.[Estado]
    LEFT JOIN EMCL.dbo.EMCLMunicipios m ON m.[Estado] = c.[Estado] AND m.[Municipio] = c.[Municipio]
    LEFT JOIN SAT.dbo.SATRegimenFiscal r ON r.[ClaveRegimenFiscal] = c.[ClaveRegimenFiscal];
GO

-- Tablas de mantenimiento de la tienda
CREATE TABLE AVI019TMV (
    [Tipo de movimiento] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Entrada] bit NOT NULL DEFAULT 1,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI020MEM (
    [Membrete] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(100) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI021LEY (
    [Leyenda] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(200) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI022CAJ (
    [Almacen] int NOT NULL,
    [Caja] int NOT NULL,
    [Descripcion] varchar(60) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Caja]));

CREATE TABLE AVI023TDO (
    [Tipo de documento] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Abreviatura] varchar(5) NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI024PGE (
    [Lista de precios] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Porcentaje] decimal(9,2) NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI025IMP (
    [Impuesto] int NOT NULL PRIMARY KEY,
    [Descripcion] varchar(60) NOT NULL,
    [Tasa] decimal(9,4) NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL);

CREATE TABLE AVI026VEN (
    [Almacen] int NOT NULL,
    [Vendedor] int NOT NULL,
    [Nombre] varchar(100) NOT NULL,
    [Comision] decimal(9,2) NOT NULL DEFAULT 0,
    [Activo] bit NOT NULL DEFAULT 1,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Vendedor]));

-- Productos de cada almacen: clasificacion, claves del SAT (ClaveProdServ, ClaveUnidad de
-- SAT.dbo.SATClaveUnidad), impuesto (AVI025IMP), costo, existencia (la cambian solo las ventas y
-- los inventarios) y los archivos de la pagina web. Su precio en cada lista esta en AVI042PLP.
CREATE TABLE AVI015PRO (
    [Almacen] int NOT NULL,
    [Producto] int NOT NULL,
    [Descripcion] varchar(100) NOT NULL,
    [Departamento] int NULL,
    [Familia] int NULL,
    [Marca] int NULL,
    [Presentacion] int NULL,
    [Color] int NULL,
    [Talla] int NULL,
    [ClaveProdServ] varchar(8) NULL,
    [ClaveUnidad] varchar(3) NULL,
    [Impuesto] int NULL,
    [Costo] decimal(18,2) NOT NULL DEFAULT 0,
    [Existencia] decimal(18,3) NOT NULL DEFAULT 0,
    [Imagen] varchar(200) NULL,
    [Instructivo PDF] varchar(200) NULL,
    [Informacion tecnica PDF] varchar(200) NULL,
    [Video] varchar(200) NULL,
    [Pagina web] bit NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Producto]));

-- Precio de cada producto en cada lista de precios (AVI024PGE)
CREATE TABLE AVI042PLP (
    [Almacen] int NOT NULL,
    [Producto] int NOT NULL,
    [Lista de precios] int NOT NULL,
    [Precio] decimal(18,2) NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Producto], [Lista de precios]));

-- Apertura de cada caja por fecha (Fecha sin hora): fondo y si ya se cerro
CREATE TABLE AVI027APE (
    [Almacen] int NOT NULL,
    [Caja] int NOT NULL,
    [Fecha] datetime NOT NULL,
    [Fondo] decimal(18,2) NOT NULL DEFAULT 0,
    [Caja cerrada] bit NOT NULL DEFAULT 0,
    [Fecha de cierre] datetime NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Caja], [Fecha]));

-- Ventas: una operacion de una caja. Precios sin impuesto; Impuesto es la suma del de los
-- renglones. Forma de pago EFECTIVO o CREDITO. Serie, Folio y UUID son los de su factura, o los
-- de la factura global cuando Factura global = 1.
CREATE TABLE AVI028VTA (
    [Almacen] int NOT NULL,
    [Caja] int NOT NULL,
    [Operacion] int NOT NULL,
    [Fecha] datetime NOT NULL,
    [Cliente] int NOT NULL,
    [Lista de precios] int NOT NULL DEFAULT 1,
    [Subtotal] decimal(18,2) NOT NULL DEFAULT 0,
    [Impuesto] decimal(18,2) NOT NULL DEFAULT 0,
    [Total] decimal(18,2) NOT NULL DEFAULT 0,
    [Forma de pago] varchar(20) NOT NULL DEFAULT 'EFECTIVO',
    [Importe recibido] decimal(18,2) NOT NULL DEFAULT 0,
    [Cambio] decimal(18,2) NOT NULL DEFAULT 0,
    [Cotizacion] int NULL,
    [Cancelada] bit NOT NULL DEFAULT 0,
    [Fecha de cancelacion] datetime NULL,
    [Serie] varchar(10) NULL,
    [Folio] int NULL,
    [UUID] varchar(36) NULL,
    [Factura global] bit NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Caja], [Operacion]));

-- Renglones de cada venta: Importe = Cantidad x Precio; Tasa del impuesto como fraccion (0.16)
CREATE TABLE AVI029DVT (
    [Almacen] int NOT NULL,
    [Caja] int NOT NULL,
    [Operacion] int NOT NULL,
    [Renglon] int NOT NULL,
    [Producto] int NOT NULL,
    [Descripcion] varchar(100) NOT NULL,
    [Cantidad] decimal(18,3) NOT NULL,
    [Precio] decimal(18,2) NOT NULL,
    [Tasa] decimal(9,4) NOT NULL DEFAULT 0,
    [Importe] decimal(18,2) NOT NULL,
    [Impuesto] decimal(18,2) NOT NULL DEFAULT 0,
    PRIMARY KEY ([Almacen], [Caja], [Operacion], [Renglon]));

-- Vales de caja de la apertura de esa fecha
CREATE TABLE AVI030VAL (
    [Almacen] int NOT NULL,
    [Caja] int NOT NULL,
    [Fecha] datetime NOT NULL,
    [Vale] int NOT NULL,
    [Concepto] varchar(100) NOT NULL,
    [Importe] decimal(18,2) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Caja], [Fecha], [Vale]));

-- Abonos a los creditos de clientes, numerados por credito
CREATE TABLE AVI031ABO (
    [Credito] int NOT NULL,
    [Numero de abono] int NOT NULL,
    [Fecha] datetime NOT NULL,
    [Importe] decimal(18,2) NOT NULL,
    [Forma de pago] varchar(20) NOT NULL DEFAULT 'EFECTIVO',
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Credito], [Numero de abono]));

-- Pagos a los documentos de proveedores
CREATE TABLE AVI032PAG (
    [Proveedor] int NOT NULL,
    [Documento] varchar(20) NOT NULL,
    [Numero de pago] int NOT NULL,
    [Fecha] datetime NOT NULL,
    [Importe] decimal(18,2) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Proveedor], [Documento], [Numero de pago]));

-- Domicilio de entrega de una venta
CREATE TABLE AVI033DOM (
    [Almacen] int NOT NULL,
    [Caja] int NOT NULL,
    [Operacion] int NOT NULL,
    [Domicilio] varchar(200) NULL,
    [EntreCalles] varchar(200) NULL,
    [Colonia] varchar(100) NULL,
    [Municipio] varchar(100) NULL,
    [Estado] varchar(100) NULL,
    [Referencia] varchar(200) NULL,
    [Recibe] varchar(100) NULL,
    [Observaciones] varchar(500) NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Caja], [Operacion]));

-- Cotizaciones del almacen (una venta sin pago) y sus renglones, como AVI028VTA y AVI029DVT
CREATE TABLE AVI034COT (
    [Almacen] int NOT NULL,
    [Cotizacion] int NOT NULL,
    [Fecha] datetime NOT NULL,
    [Vigencia] datetime NOT NULL,
    [Cliente] int NOT NULL,
    [Lista de precios] int NOT NULL DEFAULT 1,
    [Subtotal] decimal(18,2) NOT NULL DEFAULT 0,
    [Impuesto] decimal(18,2) NOT NULL DEFAULT 0,
    [Total] decimal(18,2) NOT NULL DEFAULT 0,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Cotizacion]));

CREATE TABLE AVI035DCO (
    [Almacen] int NOT NULL,
    [Cotizacion] int NOT NULL,
    [Renglon] int NOT NULL,
    [Producto] int NOT NULL,
    [Descripcion] varchar(100) NOT NULL,
    [Cantidad] decimal(18,3) NOT NULL,
    [Precio] decimal(18,2) NOT NULL,
    [Tasa] decimal(9,4) NOT NULL DEFAULT 0,
    [Importe] decimal(18,2) NOT NULL,
    [Impuesto] decimal(18,2) NOT NULL DEFAULT 0,
    PRIMARY KEY ([Almacen], [Cotizacion], [Renglon]));

-- Comprobantes (CFDI) timbrados del almacen: facturas (I), globales (Global = 1) y notas de
-- credito (E, con su UUID relacionado). XML es el comprobante timbrado; Acuse el de su cancelacion.
CREATE TABLE AVI036FAC (
    [Almacen] int NOT NULL,
    [Serie] varchar(10) NOT NULL,
    [Folio] int NOT NULL,
    [UUID] varchar(36) NOT NULL,
    [Fecha] datetime NOT NULL,
    [Tipo de comprobante] varchar(1) NOT NULL DEFAULT 'I',
    [Global] bit NOT NULL DEFAULT 0,
    [Cliente] int NULL,
    [RFC] varchar(13) NULL,
    [Nombre] varchar(254) NULL,
    [Metodo de pago] varchar(3) NULL,
    [Total] decimal(18,2) NOT NULL DEFAULT 0,
    [UUID relacionado] varchar(36) NULL,
    [XML] nvarchar(max) NOT NULL,
    [Cancelada] bit NOT NULL DEFAULT 0,
    [Motivo de cancelacion] varchar(2) NULL,
    [Folio sustitucion] varchar(36) NULL,
    [Acuse] nvarchar(max) NULL,
    [Fecha de cancelacion] datetime NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Serie], [Folio]));

-- Archivos (PDF, XML, CXML) de la factura de una venta y del complemento de pago de un abono
CREATE TABLE AVI037ARV (
    [Almacen] int NOT NULL,
    [Caja] int NOT NULL,
    [Operacion] int NOT NULL,
    [Tipo] varchar(4) NOT NULL,
    [Nombre] varchar(200) NOT NULL,
    [Archivo] varbinary(max) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Caja], [Operacion], [Tipo]));

CREATE TABLE AVI038ARA (
    [Credito] int NOT NULL,
    [Numero de abono] int NOT NULL,
    [Tipo] varchar(4) NOT NULL,
    [Nombre] varchar(200) NOT NULL,
    [Archivo] varbinary(max) NOT NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Credito], [Numero de abono], [Tipo]));

-- Inventarios fisicos del almacen (abierto mientras Aplicado = 0) y lo contado de cada producto,
-- con la existencia y el costo de antes y la existencia de despues de aplicarlo
CREATE TABLE AVI040INV (
    [Almacen] int NOT NULL,
    [Inventario] int NOT NULL,
    [Fecha] datetime NOT NULL,
    [Descripcion] varchar(100) NOT NULL,
    [Departamento] int NULL,
    [Aplicado] bit NOT NULL DEFAULT 0,
    [Fecha de aplicacion] datetime NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Inventario]));

CREATE TABLE AVI041DIN (
    [Almacen] int NOT NULL,
    [Inventario] int NOT NULL,
    [Producto] int NOT NULL,
    [Cantidad contada] decimal(18,3) NOT NULL DEFAULT 0,
    [Existencia anterior] decimal(18,3) NULL,
    [Existencia posterior] decimal(18,3) NULL,
    [Costo] decimal(18,2) NULL,
    [Usuario] varchar(50) NULL,
    [Fecha de actualizacion] datetime NULL,
    PRIMARY KEY ([Almacen], [Inventario], [Producto]));
GO

-- Reportes por clasificacion: cada catalogo por nombre y por numero
CREATE PROCEDURE sp_AlmacenesPorNombre AS
SELECT [Almacen], [Nombre], [RFC], [Prefijo] FROM AVI002ALM ORDER BY [Nombre]
GO
CREATE PROCEDURE sp_AlmacenesPorNumero AS
SELECT [Almacen], [Nombre], [RFC], [Prefijo] FROM AVI002ALM ORDER BY [Almacen]
GO
CREATE PROCEDURE sp_DepartamentosPorNombre AS
SELECT [Departamento], [Descripcion], [Observaciones] FROM AVI007DEP ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_DepartamentosPorNumero AS
SELECT [Departamento], [Descripcion], [Observaciones] FROM AVI007DEP ORDER BY [Departamento]
GO
CREATE PROCEDURE sp_FamiliasPorNombre AS
SELECT f.[Familia], f.[Descripcion], f.[Departamento], d.[Descripcion] AS [Departamento descripcion] FROM AVI008FAM f LEFT JOIN AVI007DEP d ON d.[Departamento] = f.[Departamento] ORDER BY f.[Descripcion]
GO
CREATE PROCEDURE sp_FamiliasPorNumero AS
SELECT f.[Familia], f.[Descripcion], f.[Departamento], d.[Descripcion] AS [Departamento descripcion] FROM AVI008FAM f LEFT JOIN AVI007DEP d ON d.[Departamento] = f.[Departamento] ORDER BY f.[Departamento], f.[Familia]
GO
CREATE PROCEDURE sp_MarcasPorNombre AS
SELECT [Marca], [Descripcion] FROM AVI013MAR ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_MarcasPorNumero AS
SELECT [Marca], [Descripcion] FROM AVI013MAR ORDER BY [Marca]
GO
CREATE PROCEDURE sp_PresentacionesPorNombre AS
SELECT [Presentacion], [Descripcion], [Permite fracciones] FROM AVI009PRE ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_PresentacionesPorNumero AS
SELECT [Presentacion], [Descripcion], [Permite fracciones] FROM AVI009PRE ORDER BY [Presentacion]
GO
CREATE PROCEDURE sp_UnidadDeMedidaPorNombre AS
SELECT [ClaveUnidad], [Nombre], [Simbolo] FROM SAT.dbo.SATClaveUnidad ORDER BY [Nombre]
GO
CREATE PROCEDURE sp_UnidadDeMedidaPorNumero AS
SELECT [ClaveUnidad], [Nombre], [Simbolo] FROM SAT.dbo.SATClaveUnidad ORDER BY [ClaveUnidad]
GO
CREATE PROCEDURE sp_ColoresPorNombre AS
SELECT [Color], [Descripcion], [Color abreviado] FROM AVI039COL ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_ColoresPorNumero AS
SELECT [Color], [Descripcion], [Color abreviado] FROM AVI039COL ORDER BY [Color]
GO
CREATE PROCEDURE sp_TallasPorNombre AS
SELECT [Talla], [Descripcion], [Medida abreviada] FROM AVI046TAL ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_TallasPorNumero AS
SELECT [Talla], [Descripcion], [Medida abreviada] FROM AVI046TAL ORDER BY [Talla]
GO
CREATE PROCEDURE sp_ProductosPorAlmacenYNombreSC @Almacen int AS
SELECT [Producto], [Descripcion], [Departamento], [Familia], [Marca], [Presentacion], [Costo], [Existencia] FROM AVI015PRO WHERE [Almacen] = @Almacen ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_ProductosPorAlmacenYNumeroSC @Almacen int AS
SELECT [Producto], [Descripcion], [Departamento], [Familia], [Marca], [Presentacion], [Costo], [Existencia] FROM AVI015PRO WHERE [Almacen] = @Almacen ORDER BY [Producto]
GO
CREATE PROCEDURE sp_BancosPorNombre AS
SELECT [Banco], [Descripcion], [RazonSocial] FROM SAT.dbo.SATBancos ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_BancosPorNumero AS
SELECT [Banco], [Descripcion], [RazonSocial] FROM SAT.dbo.SATBancos ORDER BY [Banco]
GO
CREATE PROCEDURE sp_TiposDeMonedaPorNombre AS
SELECT [Moneda], [Descripcion] FROM SAT.dbo.SATMoneda ORDER BY [Descripcion]
GO
CREATE PROCEDURE sp_TiposDeMonedaPorNumero AS
SELECT [Moneda], [Descripcion] FROM SAT.dbo.SATMoneda ORDER BY [Moneda]
GO
