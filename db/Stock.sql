-- Stock: database schema (Microsoft SQL Server, T-SQL; batches end at a line "GO").
-- Tables are named and spelled as the program's SQL names them. Codes (COD*) are plain INT keys
-- that the program numbers itself (MAX + 1); NUM* are the numbers users type; DES* descriptions;
-- every company table carries CODEMPRESA, and CODUSUARIO/FECGRA stamp the last change.

-- ---------------------------------------------------------------------------------------------
-- The start: company, branches, users, systems, modules and permissions
-- ---------------------------------------------------------------------------------------------

CREATE TABLE EMPRESA (
    CODEMPRESA      INT          NOT NULL PRIMARY KEY,
    DESEMPRESA      VARCHAR(100) NOT NULL,
    RUC             VARCHAR(20)  NULL,
    DIRECCION       VARCHAR(150) NULL,
    TELEFONO        VARCHAR(50)  NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL
)
GO

CREATE TABLE SUCURSAL (
    CODSUCURSAL           INT          NOT NULL PRIMARY KEY,
    NUMSUCURSAL           VARCHAR(10)  NOT NULL,
    DESSUCURSAL           VARCHAR(100) NOT NULL,
    DIRECCION             VARCHAR(150) NULL,
    TELEFONO              VARCHAR(50)  NULL,
    CODZONA               INT          NULL,
    CODSUCURSALPERTENECE  INT          NULL,
    ESTADO2               INT          NOT NULL DEFAULT 0,   -- 1: central warehouse
    ESTADO3               INT          NOT NULL DEFAULT 0,   -- 1: counter (mostrador)
    CODUSUARIO            INT          NULL,
    FECGRA                DATETIME     NULL,
    CODEMPRESA            INT          NOT NULL
)
GO

-- CONTRASEÑA holds the password as dbo.fnLeeClave reads it back: the password in capitals,
-- reversed. Acceso, AccesoAdministrador and AccesoCajero compare
-- RTRIM(ISNULL(dbo.fnLeeClave(CONVERT(VARBINARY(8000),CONTRASEÑA ,0)),'')) with the typed one;
-- a new password is written as REVERSE(UPPER('<password>')).
CREATE TABLE USUARIO (
    CODUSUARIO      INT          NOT NULL PRIMARY KEY,
    DESUSUARIO      VARCHAR(50)  NOT NULL,               -- user name, in capitals
    CONTRASEÑA      VARCHAR(100) NULL,
    NIVELCUENTA     INT          NOT NULL DEFAULT 2,     -- 1: administrator
    APELLIDO        VARCHAR(100) NULL,
    NOMBRE          VARCHAR(100) NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

CREATE FUNCTION dbo.fnLeeClave(@p VARCHAR(100)) RETURNS VARCHAR(100) AS BEGIN RETURN REVERSE(@p) END
GO

-- FECHAACTUALIZACION is the date of the current release; Principal.VerificaVersion compares it,
-- as text, with the executable's last write time.
CREATE TABLE SISTEMAS (
    CODSISTEMAS          INT          NOT NULL PRIMARY KEY,
    NUMSISTEMAS          VARCHAR(10)  NOT NULL,          -- value of the program's enum sistemas
    DESSISTEMAS          VARCHAR(100) NOT NULL,
    FECHAACTUALIZACION   DATETIME     NULL,
    CODUSUARIO           INT          NULL,
    FECGRA               DATETIME     NULL,
    CODEMPRESA           INT          NOT NULL
)
GO

CREATE TABLE MODULOS (
    CODMODULO       INT          NOT NULL PRIMARY KEY,
    DESMODULO       VARCHAR(100) NOT NULL,
    CODSISTEMAS     INT          NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- A user's rights on a module (1 yes, 0 no). Administrators (NIVELCUENTA 1) need no row.
CREATE TABLE MODULOUSUARIO (
    CODMODULO       INT          NOT NULL,
    CODUSUARIO      INT          NOT NULL,
    ACCESO          INT          NOT NULL DEFAULT 1,
    NAVEGAR         INT          NOT NULL DEFAULT 1,     -- first / previous / next / last
    NUEVO           INT          NOT NULL DEFAULT 1,
    MODIFICAR       INT          NOT NULL DEFAULT 1,
    ELIMINAR        INT          NOT NULL DEFAULT 1,
    BUSCAR          INT          NOT NULL DEFAULT 1,
    REPORTE         INT          NOT NULL DEFAULT 1,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    PRIMARY KEY (CODMODULO, CODUSUARIO)
)
GO

CREATE TABLE AUDITORIA (
    CODAUDITORIA    INT          NOT NULL PRIMARY KEY,
    CODUSUARIO      INT          NOT NULL,
    MODULO          VARCHAR(100) NOT NULL,
    ACCION          VARCHAR(50)  NOT NULL,
    DESCRIPCION     VARCHAR(255) NULL,
    MAQUINA         VARCHAR(100) NULL,
    FECHA           DATETIME     NOT NULL,
    CODSUCURSAL     INT          NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- ---------------------------------------------------------------------------------------------
-- Settings read at the start
-- ---------------------------------------------------------------------------------------------

-- Principal.CargarConfiguraciones: one row per company. MONEDA1/MONEDA2 are NUMMONEDA of the
-- main and second currency; COLOR1..10 the texts of Colors ("Color [A=255, R=0, G=0, B=128]");
-- TAMANO1..6 font sizes in points; the CON* flags (1/0) say which movements are posted to the
-- accounts; CUEDIFCAM* the exchange-difference accounts. No column may be NULL but MEMBRETE,
-- IMAGEN (letterhead and logo of the reports) and FECHACIERRE (end of the closed period).
CREATE TABLE CONFIGURACION (
    CODCONFIGURACION      INT          NOT NULL PRIMARY KEY,
    MONEDA1               VARCHAR(10)  NOT NULL,
    MONEDA2               VARCHAR(10)  NOT NULL,
    CANDECIMALESIMPORTE   INT          NOT NULL,
    CANDECIMALESCANTIDAD  INT          NOT NULL,
    FORMATOFECHA          VARCHAR(20)  NOT NULL,
    PRODUCTO1             VARCHAR(50)  NOT NULL,
    PRODUCTO2             VARCHAR(50)  NOT NULL,
    PRODUCTO3             VARCHAR(50)  NOT NULL,
    PRODUCTO4             VARCHAR(50)  NOT NULL,
    PRODUCTO5             VARCHAR(50)  NOT NULL,
    CALCIVA               INT          NOT NULL,
    CALCDESC              INT          NOT NULL,
    COSTOPP               INT          NOT NULL,
    COLOR1                VARCHAR(60)  NOT NULL,
    COLOR2                VARCHAR(60)  NOT NULL,
    COLOR3                VARCHAR(60)  NOT NULL,
    COLOR4                VARCHAR(60)  NOT NULL,
    COLOR5                VARCHAR(60)  NOT NULL,
    COLOR6                VARCHAR(60)  NOT NULL,
    COLOR7                VARCHAR(60)  NOT NULL,
    COLOR8                VARCHAR(60)  NOT NULL,
    COLOR9                VARCHAR(60)  NOT NULL,
    COLOR10               VARCHAR(60)  NOT NULL,
    TAMANO1               INT          NOT NULL,
    TAMANO2               INT          NOT NULL,
    TAMANO3               INT          NOT NULL,
    TAMANO4               INT          NOT NULL,
    TAMANO5               INT          NOT NULL,
    TAMANO6               INT          NOT NULL,
    CONCOMPRAS            INT          NOT NULL,
    CONVENTAS             INT          NOT NULL,
    CONCAJA               INT          NOT NULL,
    CONCOBROS             INT          NOT NULL,
    CONPAGOS              INT          NOT NULL,
    CONBANCOS             INT          NOT NULL,
    CONDEVO               INT          NOT NULL,
    CONTRANSFER           INT          NOT NULL,
    CONAJUSTE             INT          NOT NULL,
    CONTARJE              INT          NOT NULL,
    CONNDEBITO            INT          NOT NULL,
    CONNCREDITO           INT          NOT NULL,
    CONRETENPRO           INT          NOT NULL,
    CONRETENCLI           INT          NOT NULL,
    CUEDIFCAMPAGO         INT          NOT NULL,
    CUEDIFCAMCOBRO        INT          NOT NULL,
    NUMDIFCAMPAGO         VARCHAR(30)  NOT NULL,
    NUMDIFCAMCOBRO        VARCHAR(30)  NOT NULL,
    DESDIFCAMPAGO         VARCHAR(100) NOT NULL,
    DESDIFCAMCOBRO        VARCHAR(100) NOT NULL,
    MEMBRETE              IMAGE        NULL,
    IMAGEN                IMAGE        NULL,
    FECHACIERRE           DATETIME     NULL,
    CODUSUARIO            INT          NULL,
    FECGRA                DATETIME     NULL,
    CODEMPRESA            INT          NOT NULL
)
GO

-- Principal.CargarVentasConfig (the VentasConfig screen): one row per company. SIMCARD, TARJETAS,
-- ESN, INDOOR, OUTDOOR, SWITCH and ROUTER are the CODLINEA of those product lines; CARGA and
-- MANOOBRA products (CODPRODUCTO); CLIENTES the general customer (CODCLIENTE); RANGOCOMPROBANTE
-- and RANGOTICKET voucher types (CODCOMPROBANTE); FECHADESDE/FECHAHASTA the open period.
CREATE TABLE VENTASCONFIG (
    CODCONFIG             INT           NOT NULL PRIMARY KEY,
    VENCIMIENTOFACTURA    INT           NOT NULL,
    PORCIENTODESCUENTO    NUMERIC(18,2) NOT NULL,
    CONTROLLIMITE         INT           NOT NULL,
    MODIFICAPRECIO        INT           NOT NULL,
    STOCKNEGATIVO         INT           NOT NULL,
    SIMCARD               INT           NOT NULL,
    TARJETAS              INT           NOT NULL,
    ESN                   INT           NOT NULL,
    CLIENTES              INT           NOT NULL,
    CARGA                 INT           NOT NULL,
    MANOOBRA              INT           NOT NULL,
    RANGOCOMPROBANTE      INT           NOT NULL,
    RANGOTICKET           INT           NOT NULL,
    INDOOR                INT           NOT NULL,
    OUTDOOR               INT           NOT NULL,
    SWITCH                INT           NOT NULL,
    ROUTER                INT           NOT NULL,
    NROTIMBRADO           VARCHAR(20)   NULL,
    FECHAVALIDEZ          DATETIME      NULL,
    FECHADESDE            DATETIME      NOT NULL,
    FECHAHASTA            DATETIME      NOT NULL,
    CODUSUARIO            INT           NULL,
    FECGRA                DATETIME      NULL,
    CODEMPRESA            INT           NOT NULL
)
GO

-- Principal.CargarParametrosContables: the default accounts (CODPLANCUENTA) of the company:
-- goods, cost (1), supplier (2), customer (3) and sales (4).
CREATE TABLE PARAMETROS (
    CODPARAMETRO          INT           NOT NULL PRIMARY KEY,
    CUENTACOMPRA          INT           NOT NULL,
    CUENTATEMPORAL1       INT           NOT NULL,
    CUENTATEMPORAL2       INT           NOT NULL,
    CUENTATEMPORAL3       INT           NOT NULL,
    CUENTATEMPORAL4       INT           NOT NULL,
    CODUSUARIO            INT           NULL,
    FECGRA                DATETIME      NULL,
    CODEMPRESA            INT           NOT NULL
)
GO

-- ---------------------------------------------------------------------------------------------
-- Currencies, cash desks and collectors (the shared lookups and AccesoCajero)
-- ---------------------------------------------------------------------------------------------

CREATE TABLE MONEDA (
    CODMONEDA       INT          NOT NULL PRIMARY KEY,
    NUMMONEDA       VARCHAR(10)  NOT NULL,
    DESMONEDA       VARCHAR(100) NOT NULL,
    SIMBOLO         VARCHAR(10)  NULL,
    PRIORIDAD       INT          NOT NULL DEFAULT 0,     -- 1: default currency
    DECIMALES       INT          NOT NULL DEFAULT 0,     -- 1: amounts with decimals
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- Rates of a currency per day, in the main currency (MONEDA1).
CREATE TABLE COTIZACION (
    CODCOTIZACION   INT           NOT NULL PRIMARY KEY,
    CODMONEDA       INT           NOT NULL,
    FECHAMOVIMIENTO DATETIME      NOT NULL,
    VENTA           NUMERIC(18,4) NOT NULL,
    COBRO           NUMERIC(18,4) NOT NULL,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE COBRADOR (
    CODCOBRADOR     INT          NOT NULL PRIMARY KEY,
    NUMCOBRADOR     VARCHAR(10)  NOT NULL,
    DESCOBRADOR     VARCHAR(100) NOT NULL,
    USUARIO         INT          NULL,                   -- CODUSUARIO that logs in as this collector
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

CREATE TABLE CAJA (
    NUMCAJA         INT          NOT NULL PRIMARY KEY,
    NUMEROCAJA      VARCHAR(10)  NOT NULL,
    DESCAJA         VARCHAR(100) NULL,
    CODCOBRADOR     INT          NULL,
    CODSUCURSAL     INT          NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- ---------------------------------------------------------------------------------------------
-- Seed: one company, one branch, the administrator ADMIN (password admin), the STOCK system
-- and the settings rows the start reads.
-- ---------------------------------------------------------------------------------------------

INSERT INTO EMPRESA (CODEMPRESA, DESEMPRESA, RUC, DIRECCION, TELEFONO, CODUSUARIO, FECGRA)
VALUES (1, 'EMPRESA DEMO S.A.', '80000000-1', 'ASUNCION', '(021) 000 000', 1, GETDATE())
GO

INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, DIRECCION, TELEFONO, CODSUCURSALPERTENECE, ESTADO2, ESTADO3, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, '1', 'CASA CENTRAL', 'ASUNCION', '(021) 000 000', 1, 1, 0, 1, GETDATE(), 1)
GO

INSERT INTO USUARIO (CODUSUARIO, DESUSUARIO, CONTRASEÑA, NIVELCUENTA, APELLIDO, NOMBRE, FECGRA, CODEMPRESA)
VALUES (1, 'ADMIN', REVERSE('ADMIN'), 1, 'ADMINISTRADOR', 'ADMINISTRADOR', GETDATE(), 1)
GO

INSERT INTO SISTEMAS (CODSISTEMAS, NUMSISTEMAS, DESSISTEMAS, FECHAACTUALIZACION, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, '1', 'STOCK', CONVERT(DATETIME, '01/01/2020', 103), 1, GETDATE(), 1)
GO

INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, '1', 'GUARANIES', 'GS', 1, 0, 1, GETDATE(), 1)
GO

INSERT INTO MONEDA (CODMONEDA, NUMMONEDA, DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (2, '2', 'DOLARES AMERICANOS', 'USD', 0, 1, 1, GETDATE(), 1)
GO

INSERT INTO CONFIGURACION (CODCONFIGURACION, MONEDA1, MONEDA2, CANDECIMALESIMPORTE, CANDECIMALESCANTIDAD,
    FORMATOFECHA, PRODUCTO1, PRODUCTO2, PRODUCTO3, PRODUCTO4, PRODUCTO5, CALCIVA, CALCDESC, COSTOPP,
    COLOR1, COLOR2, COLOR3, COLOR4, COLOR5, COLOR6, COLOR7, COLOR8, COLOR9, COLOR10,
    TAMANO1, TAMANO2, TAMANO3, TAMANO4, TAMANO5, TAMANO6,
    CONCOMPRAS, CONVENTAS, CONCAJA, CONCOBROS, CONPAGOS, CONBANCOS, CONDEVO, CONTRANSFER, CONAJUSTE,
    CONTARJE, CONNDEBITO, CONNCREDITO, CONRETENPRO, CONRETENCLI,
    CUEDIFCAMPAGO, CUEDIFCAMCOBRO, NUMDIFCAMPAGO, NUMDIFCAMCOBRO, DESDIFCAMPAGO, DESDIFCAMCOBRO,
    MEMBRETE, IMAGEN, FECHACIERRE, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, '1', '2', 2, 2,
    'dd/MM/yyyy', 'FAMILIA', 'LINEA', 'RUBRO', 'CATEGORIA', 'SUBCATEGORIA', 1, 1, 1,
    'Color [A=255, R=0, G=0, B=128]', 'Color [A=255, R=0, G=0, B=0]', 'Color [A=255, R=0, G=0, B=0]',
    'Color [A=255, R=0, G=0, B=0]', 'Color [A=255, R=0, G=0, B=0]', 'Color [A=255, R=0, G=0, B=0]',
    'Color [A=255, R=0, G=0, B=0]', 'Color [A=255, R=0, G=0, B=0]', 'Color [A=255, R=0, G=0, B=0]',
    'Color [A=255, R=0, G=0, B=0]',
    8, 8, 8, 8, 8, 8,
    0, 0, 0, 0, 0, 0, 0, 0, 0,
    0, 0, 0, 0, 0,
    0, 0, '', '', '', '',
    NULL, NULL, NULL, 1, GETDATE(), 1)
GO

INSERT INTO VENTASCONFIG (CODCONFIG, VENCIMIENTOFACTURA, PORCIENTODESCUENTO, CONTROLLIMITE, MODIFICAPRECIO,
    STOCKNEGATIVO, SIMCARD, TARJETAS, ESN, CLIENTES, CARGA, MANOOBRA, RANGOCOMPROBANTE, RANGOTICKET,
    INDOOR, OUTDOOR, SWITCH, ROUTER, NROTIMBRADO, FECHAVALIDEZ, FECHADESDE, FECHAHASTA, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, 30, 0, 0, 1,
    0, 0, 0, 0, 0, 0, 0, 0, 0,
    0, 0, 0, 0, '', NULL, CONVERT(DATETIME, '01/01/2020', 103), CONVERT(DATETIME, '31/12/2030', 103), 1, GETDATE(), 1)
GO

INSERT INTO PARAMETROS (CODPARAMETRO, CUENTACOMPRA, CUENTATEMPORAL1, CUENTATEMPORAL2, CUENTATEMPORAL3, CUENTATEMPORAL4, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, 0, 0, 0, 0, 0, 1, GETDATE(), 1)
GO

INSERT INTO CAJA (NUMCAJA, NUMEROCAJA, DESCAJA, CODCOBRADOR, CODSUCURSAL, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, '1', 'CAJA PRINCIPAL', NULL, 1, 1, GETDATE(), 1)
GO

-- ==== PRODUCTO ====
-- ---------------------------------------------------------------------------------------------
-- Producto: the product file. CODPRODUCTO is the key the program numbers (MAX + 1);
-- CODIGOBARRA the code users type; the COD* columns point at the catalogues (FAMILIA, LINEA,
-- RUBRO, CATEGORIAPRODUCTO, SUBCATEGORIAPRODUCTO, MARCA, UNIDADMEDIDA, ESTADOPRODUCTO, IVA,
-- MONEDA, DESCUENTOPRODUCTO, PROVEEDOR, ATRIBUTO1PRO/2PRO, SEGMENTO, LINEANEGOCIO, CENTROCOSTO);
-- NUMCOLOR/NUMTALLE hold the typed numbers of COLOR and TALLE; CUENTA* are CODPLANCUENTA.
-- Flags are 1/0. CANTIDAD and PORCENCANTIDAD: from CANTIDAD units on, PORCENCANTIDAD % off.
-- IMAGEN is the product's picture (the bytes of the file chosen in Imagen).
-- ---------------------------------------------------------------------------------------------
CREATE TABLE PRODUCTOS (
    CODPRODUCTO          INT           NOT NULL PRIMARY KEY,
    CODIGOBARRA          VARCHAR(50)   NOT NULL,
    CODIGOORIGINAL       VARCHAR(50)   NULL,
    DESPRODUCTO          VARCHAR(150)  NOT NULL,
    CODPROVEEDOR         INT           NULL,
    CODFAMILIA           INT           NULL,
    CODLINEA             INT           NULL,
    CODRUBRO             INT           NULL,
    CODCATEGORIA         INT           NULL,
    CODSUBCATEGORIA      INT           NULL,
    CODMARCA             INT           NULL,
    NUMCOLOR             VARCHAR(10)   NULL,
    NUMTALLE             VARCHAR(10)   NULL,
    CODMEDIDA            INT           NULL,
    CODESTADOPRODUCTO    INT           NULL,
    CODIVA               INT           NULL,
    CODMONEDA            INT           NULL,
    CODDESCUENTO         INT           NULL,
    CUENTAMERCADERIA     INT           NULL,
    CUENTAVENTA          INT           NULL,
    CUENTAVENTAPUBLICO   INT           NULL,
    CUENTACOSTO          INT           NULL,
    FECHAINGRESO         DATETIME      NULL,
    PRODUCTOACTIVO       INT           NOT NULL DEFAULT 1,
    ULTIMOCOSTO          NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOANTERIOR        NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOPROMEDIO        NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORCENCOMI           NUMERIC(18,2) NOT NULL DEFAULT 0,
    STOCKMINIMO          NUMERIC(18,4) NOT NULL DEFAULT 0,
    STOCKMAXIMO          NUMERIC(18,4) NOT NULL DEFAULT 0,
    PESOMINIMO           NUMERIC(18,4) NOT NULL DEFAULT 0,
    PESOMAXIMO           NUMERIC(18,4) NOT NULL DEFAULT 0,
    CANTIDADMAYORISTA    NUMERIC(18,4) NOT NULL DEFAULT 0,
    STOCKPAQUETE         NUMERIC(18,4) NOT NULL DEFAULT 0,
    CANTIDAD             NUMERIC(18,4) NOT NULL DEFAULT 0,
    PORCENCANTIDAD       NUMERIC(18,2) NOT NULL DEFAULT 0,
    EMBALAJEESTADISTICO  NUMERIC(18,4) NOT NULL DEFAULT 0,
    UNIDADESTADISTICA    NUMERIC(18,4) NOT NULL DEFAULT 0,
    ACTUALIZARSTOCK      INT           NOT NULL DEFAULT 1,
    CONTROLASTOCK        INT           NOT NULL DEFAULT 1,
    MANEJAVENC           INT           NOT NULL DEFAULT 0,
    GARANTIA             INT           NOT NULL DEFAULT 0,
    OBSERVACION          VARCHAR(255)  NULL,
    CODEMBALAJE          INT           NULL,
    CODATRIBUTO1PRO      INT           NULL,
    CODATRIBUTO2PRO      INT           NULL,
    CODSEGMENTO          INT           NULL,
    CODLINEANEGOCIO      INT           NULL,
    CODCENTRO            INT           NULL,
    IMAGEN               IMAGE         NULL,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO

-- Stock of a product per branch, with the branch's last and average cost (MantenimientoCosto).
-- Producto gives a new product a row (quantity 0) in every branch of its company.
CREATE TABLE PRODUCTOSUCURSAL (
    CODPRODUCTO          INT           NOT NULL,
    CODSUCURSAL          INT           NOT NULL,
    CANTIDAD             NUMERIC(18,4) NOT NULL DEFAULT 0,
    ULTIMOCOSTO          NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOPROMEDIO        NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL,
    PRIMARY KEY (CODPRODUCTO, CODSUCURSAL)
)
GO

-- Scanned purchase documents (CargarImagen loads a folder of pictures here) and the purchase
-- each is assigned to (DigCompra_Ultimo); an image without a MOVIIMAGENMOVI row is unassigned.
CREATE TABLE MOVIIMAGENDET (
    CODIMAGEN            INT           NOT NULL PRIMARY KEY,
    NOMBRE               VARCHAR(255)  NOT NULL,
    IMAGEN               IMAGE         NULL,
    FECHACREACION        DATETIME      NULL,
    FECHAMODIFICACION    DATETIME      NULL,
    CODSUCURSAL          INT           NULL,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO

CREATE TABLE MOVIIMAGENMOVI (
    CODIMAGEN            INT           NOT NULL PRIMARY KEY,
    CODCOMPRA            INT           NOT NULL,
    CODSUCURSAL          INT           NULL,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO

-- Suppliers (a master table: Producto, Compras, Paganzas and the reports read it). NUMPROVEEDOR
-- is the number users type; NUMEROTOL the agent number of telephony suppliers.
CREATE TABLE PROVEEDOR (
    CODPROVEEDOR         INT           NOT NULL PRIMARY KEY,
    NUMPROVEEDOR         VARCHAR(20)   NOT NULL,
    APELLIDO             VARCHAR(100)  NOT NULL,
    NOMBRE               VARCHAR(100)  NULL,
    RUC                  VARCHAR(20)   NULL,
    NUMCEDULA            VARCHAR(20)   NULL,
    DIRECCION            VARCHAR(150)  NULL,
    TELEFONO             VARCHAR(50)   NULL,
    CODPLANCUENTA        INT           NULL,
    CODTIPOPAGO          INT           NULL,
    NUMEROTOL            VARCHAR(20)   NULL,
    CELGIRO              VARCHAR(30)   NULL,
    CELMINI              VARCHAR(30)   NULL,
    ACTIVO               INT           NOT NULL DEFAULT 1,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO
-- ==== end PRODUCTO ====

-- ==== RANGOS ====
-- Rangos de comprobantes y timbrado: machines and their voucher ranges, suppliers' stamps,
-- branch ranges in force and sellers' ranges. RANGO1..RANGO2 is a range of voucher numbers,
-- ULTIMO the last one used; PUNTOEXPEDICION/PUNTOEXPEDISION the point of issue ("001001");
-- NROTIMBRADO/NUMTIMBRADO the stamp (8 digits); FECHAVALIDEZ its end of validity.

-- A machine (its IP or number) of a branch that prints vouchers.
CREATE TABLE PC (
    IP              VARCHAR(50)   NOT NULL,
    NOMBRE          VARCHAR(100)  NOT NULL,
    DESCRIPCION     VARCHAR(150)  NULL,
    CODSUCURSAL     INT           NOT NULL,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL,
    PRIMARY KEY (IP, CODSUCURSAL, CODEMPRESA)
)
GO

-- A machine's range of each voucher type (CODCOMPROBANTE of TIPOCOMPROBANTE) and its printer.
CREATE TABLE DETPC (
    CODEMPRESA      INT           NOT NULL,
    CODSUCURSAL     INT           NOT NULL,
    IP              VARCHAR(50)   NOT NULL,
    CODCOMPROBANTE  INT           NOT NULL,
    RANGO1          NUMERIC(18,0) NOT NULL DEFAULT 0,
    RANGO2          NUMERIC(18,0) NOT NULL DEFAULT 0,
    ULTIMO          NUMERIC(18,0) NOT NULL DEFAULT 0,
    IMPRESORA       VARCHAR(150)  NULL,
    PUNTOEXPEDICION VARCHAR(20)   NULL,
    NROTIMBRADO     VARCHAR(20)   NULL,
    FECHAVALIDEZ    DATETIME      NULL,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    PRIMARY KEY (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE)
)
GO

-- A supplier's stamp (one row per supplier and stamp); ESTADOTIMBRADO 1 active.
CREATE TABLE PROVEEDORTIMBRADO (
    CODPROVEEDOR    INT           NOT NULL,
    NUMTIMBRADO     VARCHAR(20)   NOT NULL,
    DESDENUMERO     NUMERIC(18,0) NOT NULL DEFAULT 0,
    HASTANUMERO     NUMERIC(18,0) NOT NULL DEFAULT 0,
    PUNTOEXPEDICION VARCHAR(20)   NULL,
    FECHAVALIDEZ    DATETIME      NULL,
    ESTADOTIMBRADO  INT           NOT NULL DEFAULT 1,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL,
    PRIMARY KEY (CODPROVEEDOR, NUMTIMBRADO, CODEMPRESA)
)
GO

-- The ranges of a branch per voucher type; ACTIVO 1 in force.
CREATE TABLE RANGOSACTIVOS (
    CODRANGO           INT           NOT NULL PRIMARY KEY,
    CODSUCURSAL        INT           NOT NULL,
    CODCOMPROBANTE     INT           NOT NULL,
    RANGO1             NUMERIC(18,0) NOT NULL DEFAULT 0,
    RANGO2             NUMERIC(18,0) NOT NULL DEFAULT 0,
    ULTIMO             NUMERIC(18,0) NOT NULL DEFAULT 0,
    IMPRESORA          VARCHAR(150)  NULL,
    PUNTOEXPEDICION    VARCHAR(20)   NULL,
    NROTIMBRADO        VARCHAR(20)   NULL,
    FECHAINICIOVALIDEZ DATETIME      NULL,
    FECHAVALIDEZ       DATETIME      NULL,
    ACTIVO             INT           NOT NULL DEFAULT 1,
    CODUSUARIO         INT           NULL,
    FECGRA             DATETIME      NULL,
    CODEMPRESA         INT           NOT NULL
)
GO

-- A seller's own range per voucher type (CODSUCURSAL: the branch it was given in).
CREATE TABLE RANGOVENDEDOR (
    CODVENDEDOR        INT           NOT NULL,
    CODCOMPROBANTE     INT           NOT NULL,
    RANGO1             NUMERIC(18,0) NOT NULL DEFAULT 0,
    RANGO2             NUMERIC(18,0) NOT NULL DEFAULT 0,
    ULTIMO             NUMERIC(18,0) NOT NULL DEFAULT 0,
    PUNTOEXPEDISION    VARCHAR(20)   NULL,
    NROTIMBRADO        VARCHAR(20)   NULL,
    FECHAINICIOVALIDEZ DATETIME      NULL,
    FECHAVALIDEZ       DATETIME      NULL,
    CODSUCURSAL        INT           NULL,
    CODUSUARIO         INT           NULL,
    FECGRA             DATETIME      NULL,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODVENDEDOR, CODCOMPROBANTE, CODEMPRESA)
)
GO
-- ==== end RANGOS ====

-- ==== PERSONAS ====
-- Catálogos: personas y clasificación comercial (collectors, sellers and their types, supervisors,
-- customer types, segments, lines of business, drivers, transport types, buyers, card scales).
-- Codes are numbered MAX + 1 by the data classes; NUM* are unique per company.

-- Collectors (COBRADOR, created with the start): which business they collect for.
ALTER TABLE COBRADOR ADD TIPO_TELEFONIA BIT NOT NULL DEFAULT 1
GO
ALTER TABLE COBRADOR ADD TIPO_MASIVO BIT NOT NULL DEFAULT 1
GO

CREATE TABLE EJECUTIVOCTA (
    CODEJECUTIVOCTA INT          NOT NULL PRIMARY KEY,
    NUMEJECUTIVO    VARCHAR(20)  NOT NULL,
    DESEJECUTIVO    VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- Sales supervisors; the description column is DESCRIPCION, as the searches name it.
CREATE TABLE SUPERVISORVENTA (
    CODSUPERVISOR   INT           NOT NULL PRIMARY KEY,
    NUMSUPERVISOR   VARCHAR(20)   NOT NULL,
    DESCRIPCION     VARCHAR(100)  NOT NULL,
    CODZONA         INT           NULL,
    TELEFONO        VARCHAR(50)   NULL,
    CELULAR         VARCHAR(50)   NULL,
    CODSUCURSAL     INT           NULL,
    MAXIMO          NUMERIC(18,4) NOT NULL DEFAULT 0,
    MINIMO          NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE TIPOVENDEDOR (
    CODTIPOVENDEDOR INT          NOT NULL PRIMARY KEY,
    NUMTIPOVENDEDOR VARCHAR(20)  NOT NULL,
    DESTIPOVENDEDOR VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- The seller types a seller had, by period (HistoricoVendedor); TIPO 1 is the current one.
CREATE TABLE HISTORICOVENDEDOR (
    CODIGO             INT      NOT NULL PRIMARY KEY,
    CODVENDEDOR        INT      NOT NULL,
    CODTIPOVENDEDOR    INT      NOT NULL,
    FECHAVIGENCIADESDE DATETIME NOT NULL,
    FECHAVIGENCIAHASTA DATETIME NULL,
    TIPO               BIT      NOT NULL DEFAULT 0,
    CODUSUARIO         INT      NULL,
    FECGRA             DATETIME NULL,
    CODEMPRESA         INT      NOT NULL
)
GO

-- Card commission scales (EscalaTarjetas): a percentage up to each amount cap.
CREATE TABLE ESCALATARJETAS (
    CODESCALA       INT           NOT NULL PRIMARY KEY,
    NUMESCALA       VARCHAR(20)   NOT NULL,
    DESESCALA       VARCHAR(100)  NOT NULL,
    PORCENTAJE      NUMERIC(18,4) NOT NULL DEFAULT 0,
    TOPEIMPORTE     NUMERIC(18,4) NOT NULL DEFAULT 0,
    PORCENTAJE2     NUMERIC(18,4) NOT NULL DEFAULT 0,
    TOPEIMPORTE2    NUMERIC(18,4) NOT NULL DEFAULT 0,
    PORCENTAJE3     NUMERIC(18,4) NOT NULL DEFAULT 0,
    TOPEIMPORTE3    NUMERIC(18,4) NOT NULL DEFAULT 0,
    PORCENTAJE4     NUMERIC(18,4) NOT NULL DEFAULT 0,
    TOPEIMPORTE4    NUMERIC(18,4) NOT NULL DEFAULT 0,
    PORCENTAJE5     NUMERIC(18,4) NOT NULL DEFAULT 0,
    TOPEIMPORTE5    NUMERIC(18,4) NOT NULL DEFAULT 0,
    PORCENTAJE6     NUMERIC(18,4) NOT NULL DEFAULT 0,
    TOPEIMPORTE6    NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

-- Sellers. CODSUCURSALPERTENECE is the branch the seller belongs to, CODSUCURSALPRODUCTO the
-- depot the seller's goods are in; USUARIO the CODUSUARIO that logs in as the seller; CODCIRCUITO
-- to CODCIRCUITO8 the circuits covered; ESTADO 1 active.
CREATE TABLE VENDEDOR (
    CODVENDEDOR          INT           NOT NULL PRIMARY KEY,
    NUMVENDEDOR          VARCHAR(20)   NOT NULL,
    DESVENDEDOR          VARCHAR(100)  NOT NULL,
    DIRECCION            VARCHAR(150)  NULL,
    TELEFONO             VARCHAR(50)   NULL,
    CELULAR              VARCHAR(50)   NULL,
    CODTIPOVENDEDOR      INT           NULL,
    CODSUCURSALPERTENECE INT           NULL,
    CODSUCURSALPRODUCTO  INT           NULL,
    USUARIO              INT           NULL,
    CODSUPERVISOR        INT           NULL,
    CODCOBRADOR          INT           NULL,
    MAXIMO               NUMERIC(18,4) NOT NULL DEFAULT 0,
    MINIMO               NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODZONA              INT           NULL,
    PUNTOEXPEDISION      VARCHAR(20)   NULL,
    NROCELULAR           VARCHAR(50)   NULL,
    CODCIRCUITO          INT           NULL,
    CODCIRCUITO2         INT           NULL,
    CODCIRCUITO3         INT           NULL,
    CODCIRCUITO4         INT           NULL,
    CODCIRCUITO5         INT           NULL,
    CODCIRCUITO6         INT           NULL,
    CODCIRCUITO7         INT           NULL,
    CODCIRCUITO8         INT           NULL,
    ESTADO               BIT           NOT NULL DEFAULT 1,
    CODESCALA            INT           NULL,
    CODCENTRO            INT           NULL,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO

CREATE TABLE TIPOCLIENTE (
    CODTIPOCLIENTE  INT          NOT NULL PRIMARY KEY,
    NUMTIPOCLIENTE  VARCHAR(20)  NOT NULL,
    DESTIPOCLIENTE  VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

CREATE TABLE SEGMENTO (
    CODSEGMENTO     INT          NOT NULL PRIMARY KEY,
    NUMSEGMENTO     VARCHAR(20)  NOT NULL,
    DESSEGMENTO     VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- Lines of business of customers and suppliers (LineaNegocio, LineaNegocioCliPro).
CREATE TABLE LINEANEGOCIO (
    CODLINEANEGOCIO INT          NOT NULL PRIMARY KEY,
    NUMLINEANEGOCIO VARCHAR(20)  NOT NULL,
    DESLINEANEGOCIO VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

CREATE TABLE CHOFERES (
    CODCHOFER       INT          NOT NULL PRIMARY KEY,
    NUMCHOFER       VARCHAR(20)  NOT NULL,
    DESCHOFER       VARCHAR(100) NOT NULL,
    NUMCEDULA       VARCHAR(20)  NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

CREATE TABLE TIPOTRANSPORTE (
    CODTRANSPORTE   INT          NOT NULL PRIMARY KEY,
    NUMTRANSPORTE   VARCHAR(20)  NOT NULL,
    DESTRANSPORTE   VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- Buyers (ResponsableCompra, OrdenCompra): the screens key them by NUMRESPONSABLE; CODRESPONSABLE
-- only keeps the order they were entered in.
CREATE TABLE RESPONSABLE (
    CODRESPONSABLE  INT          NOT NULL PRIMARY KEY,
    NUMRESPONSABLE  VARCHAR(20)  NOT NULL,
    DESRESPONSABLE  VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO
GO
-- ==== end PERSONAS ====

-- ==== CONTABLES ====
-- ---------------------------------------------------------------------------------------------
-- Catálogos contables y de comprobantes. Codes (COD*) are numbered by the program
-- (MAX + 1); the number a user types (NUM*) is unique per company.
-- ---------------------------------------------------------------------------------------------

-- The chart of accounts, kept by the accounting system: NUMPLANCUENTA is the account number
-- without points ("1010101001"), ASENTABLE 1 for an account that takes entries, SUBCUENTA the
-- name of the account it belongs to.
CREATE TABLE PLANCUENTAS (
    CODPLANCUENTA   INT          NOT NULL PRIMARY KEY,
    NUMPLANCUENTA   VARCHAR(30)  NOT NULL,
    DESPLANCUENTA   VARCHAR(100) NOT NULL,
    SUBCUENTA       VARCHAR(100) NOT NULL DEFAULT '',
    ASENTABLE       INT          NOT NULL DEFAULT 1,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMPLANCUENTA, CODEMPRESA)
)
GO

-- VAT rates: COHEFICIENTE is (100 + PORCENTAJEIVA) / 100; PRIORIDAD 1 marks the default rate;
-- CUENTADEBE/CUENTAHABER are CODPLANCUENTA (NULL: none).
CREATE TABLE IVA (
    CODIVA          INT           NOT NULL PRIMARY KEY,
    NUMIVA          VARCHAR(10)   NOT NULL,
    DESIVA          VARCHAR(100)  NULL,
    PORCENTAJEIVA   NUMERIC(18,2) NOT NULL DEFAULT 0,
    COHEFICIENTE    NUMERIC(18,4) NOT NULL DEFAULT 1,
    PRIORIDAD       INT           NOT NULL DEFAULT 0,
    CUENTADEBE      INT           NULL,
    CUENTAHABER     INT           NULL,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL,
    UNIQUE (NUMIVA, CODEMPRESA)
)
GO

-- Adjustment concepts (Ajustes).
CREATE TABLE CONCEPTO (
    CODCONCEPTO     INT          NOT NULL PRIMARY KEY,
    NUMCONCEPTO     VARCHAR(10)  NOT NULL,
    DESCONCEPTO     VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMCONCEPTO, CODEMPRESA)
)
GO

-- Voucher types. The flags (BIT) say where a type is used; CODPLANCUENTA its account;
-- CONTROLTIMBRADO 1: the stamp (timbrado) is checked; RANGOPORSUCURSAL 1: ranges per branch.
CREATE TABLE TIPOCOMPROBANTE (
    CODCOMPROBANTE    INT          NOT NULL PRIMARY KEY,
    NUMTIPOCOMPRO     VARCHAR(10)  NOT NULL,
    DESCOMPROBANTE    VARCHAR(100) NOT NULL,
    COMPRAS           BIT          NOT NULL DEFAULT 0,
    VENTAS            BIT          NOT NULL DEFAULT 0,
    COBROS            BIT          NOT NULL DEFAULT 0,
    PAGOS             BIT          NOT NULL DEFAULT 0,
    INVENTARIO        BIT          NOT NULL DEFAULT 0,
    NCREDITO          BIT          NOT NULL DEFAULT 0,
    NDEBITO           BIT          NOT NULL DEFAULT 0,
    OTROS             BIT          NOT NULL DEFAULT 0,
    CONTROLTIMBRADO   BIT          NOT NULL DEFAULT 0,
    RANGOPORSUCURSAL  BIT          NOT NULL DEFAULT 0,
    CODPLANCUENTA     INT          NULL,
    CODUSUARIO        INT          NULL,
    FECGRA            DATETIME     NULL,
    CODEMPRESA        INT          NOT NULL,
    UNIQUE (NUMTIPOCOMPRO, CODEMPRESA)
)
GO

-- Cost centres, each of a branch (CODSUCURSAL, NULL: none).
CREATE TABLE CENTROCOSTO (
    CODCENTRO       INT          NOT NULL PRIMARY KEY,
    NUMCENTRO       VARCHAR(10)  NOT NULL,
    DESCENTRO       VARCHAR(100) NOT NULL,
    CODSUCURSAL     INT          NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMCENTRO, CODEMPRESA)
)
GO

-- Purchase expenses (freight, insurance ...).
CREATE TABLE GASTOCOMPRA (
    CODGASTO        INT          NOT NULL PRIMARY KEY,
    NUMGASTO        VARCHAR(10)  NOT NULL,
    DESGASTO        VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMGASTO, CODEMPRESA)
)
GO

-- Expense (and income) groups and their types: each TIPOGASTODET row is a type with its account
-- (CODPLANCUENTA); PREDETERMINADO marks the default type, ESTADO 1 an active one. PRIORIDAD 1
-- marks the default group.
CREATE TABLE TIPOGASTO (
    CODTIPOGASTO    INT          NOT NULL PRIMARY KEY,
    NUMTIPOGASTO    VARCHAR(10)  NOT NULL,
    DESTIPOGASTO    VARCHAR(100) NULL,
    PRIORIDAD       INT          NOT NULL DEFAULT 0,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMTIPOGASTO, CODEMPRESA)
)
GO

CREATE TABLE TIPOGASTODET (
    CODTIPOGASTODET  INT          NOT NULL PRIMARY KEY,
    CODTIPOGASTO     INT          NOT NULL,
    NUMTIPOGASTODET  VARCHAR(10)  NOT NULL,
    DESTIPOGASTODET  VARCHAR(100) NOT NULL,
    CODPLANCUENTA    INT          NULL,
    PREDETERMINADO   BIT          NOT NULL DEFAULT 0,
    ESTADO           BIT          NOT NULL DEFAULT 1,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL,
    UNIQUE (NUMTIPOGASTODET, CODEMPRESA)
)
GO

-- Price list types: CODMONEDA its currency, CODLISTABASE the list it derives from (NULL: none)
-- by PORCENTAJE %, rounded to REDONDEO.
CREATE TABLE TIPOLISTA (
    CODLISTA        INT           NOT NULL PRIMARY KEY,
    NUMLISTA        VARCHAR(10)   NOT NULL,
    DESLISTA        VARCHAR(100)  NOT NULL,
    CODMONEDA       INT           NULL,
    CODLISTABASE    INT           NULL,
    REDONDEO        NUMERIC(18,2) NOT NULL DEFAULT 0,
    PORCENTAJE      NUMERIC(18,2) NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL,
    UNIQUE (NUMLISTA, CODEMPRESA)
)
GO

-- A starting chart of accounts (the program has no screen that writes it).
INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (1, '1', 'ACTIVO', '', 0, 1, GETDATE(), 1)
GO
INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (2, '1010101001', 'CAJA', 'ACTIVO', 1, 1, GETDATE(), 1)
GO
INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (3, '1010301001', 'DEUDORES POR VENTAS', 'ACTIVO', 1, 1, GETDATE(), 1)
GO
INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (4, '2010101001', 'PROVEEDORES LOCALES', 'PASIVO', 1, 1, GETDATE(), 1)
GO
INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (5, '4010101001', 'VENTAS DE MERCADERIAS', 'INGRESOS', 1, 1, GETDATE(), 1)
GO
INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (6, '5010101001', 'GASTOS GENERALES', 'EGRESOS', 1, 1, GETDATE(), 1)
GO

-- Forms of payment (ComprasFormaPago, cobros): the program treats NUMTIPOPAGO EFE (cash), CHE
-- and CHRH (cheques), TAR (cards), NC (credit notes) and RET (withholdings) specially; ESTADO 1
-- for a form in use.
CREATE TABLE TIPOPAGO (
    CODTIPOPAGO     INT          NOT NULL PRIMARY KEY,
    NUMTIPOPAGO     VARCHAR(10)  NOT NULL,
    DESTIPOPAGO     VARCHAR(100) NOT NULL,
    ESTADO          INT          NOT NULL DEFAULT 1,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMTIPOPAGO, CODEMPRESA)
)
GO

-- Cash-out concepts of a cash desk (the Concepto of a cash payment).
CREATE TABLE TIPOEGRESO (
    CODTIPOEGRESO   INT          NOT NULL PRIMARY KEY,
    NUMTIPOEGRESO   VARCHAR(10)  NOT NULL,
    DESTIPOEGRESO   VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMTIPOEGRESO, CODEMPRESA)
)
GO

INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (1, 'EFE', 'EFECTIVO', 1, 1, GETDATE(), 1)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (2, 'CHE', 'CHEQUE', 1, 1, GETDATE(), 1)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (3, 'TAR', 'TARJETA', 1, 1, GETDATE(), 1)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (4, 'NC', 'NOTA DE CREDITO', 1, 1, GETDATE(), 1)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (5, 'RET', 'RETENCION', 1, 1, GETDATE(), 1)
GO
INSERT INTO TIPOEGRESO (CODTIPOEGRESO, NUMTIPOEGRESO, DESTIPOEGRESO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (1, '1', 'PAGO A PROVEEDORES', 1, GETDATE(), 1)
GO
-- Payment forms of a purchase (ComprasFormaPago): the company's bank accounts (NUMCUENTA at
-- CODBANCO, in CODMONEDA), their chequebooks per cheque type (the last number issued ULTIMONUMERO,
-- up to RANGO2), the cheque and debit types, and the withholding vouchers (PAGORETENCION) with the
-- purchases they withheld from (COMPRASRETENCION).
CREATE TABLE CUENTABANCARIA (
    CODBANCO        INT           NOT NULL,
    NUMCUENTA       VARCHAR(30)   NOT NULL,
    DESCRIPCION     VARCHAR(100)  NULL,
    CODMONEDA       INT           NULL,
    CODEMPRESA      INT           NOT NULL,
    PRIMARY KEY (CODBANCO, NUMCUENTA, CODEMPRESA)
)
GO
CREATE TABLE CHEQUERA (
    CODBANCO        INT           NOT NULL,
    NUMCUENTA       VARCHAR(30)   NOT NULL,
    CODTIPOCHEQUE   INT           NOT NULL,
    ULTIMONUMERO    NUMERIC(18,0) NOT NULL DEFAULT 0,
    RANGO2          NUMERIC(18,0) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL
)
GO
CREATE TABLE TIPOCHEQUE (
    CODTIPOCHEQUE   INT           NOT NULL PRIMARY KEY,
    NUMTIPOCHEQUE   VARCHAR(10)   NOT NULL,
    DESTIPOCHEQUE   VARCHAR(100)  NOT NULL,
    CODEMPRESA      INT           NOT NULL
)
GO
CREATE TABLE TIPODEBITO (
    CODTIPODEBITO   INT           NOT NULL PRIMARY KEY,
    NUMTIPODEBITO   VARCHAR(10)   NOT NULL,
    DESTIPODEBITO   VARCHAR(100)  NOT NULL,
    CODEMPRESA      INT           NOT NULL
)
GO
CREATE TABLE PAGORETENCION (
    CODRETEN        INT           NOT NULL PRIMARY KEY,
    CODCOMPROBANTE  INT           NOT NULL,
    NUMRETEN        VARCHAR(20)   NOT NULL,
    NROTIMBRADO     VARCHAR(20)   NULL,
    CODEMPRESA      INT           NOT NULL
)
GO
CREATE TABLE COMPRASRETENCION (
    CODRETEN        INT           NOT NULL,
    CODCOMPRA       INT           NOT NULL,
    PRIMARY KEY (CODRETEN, CODCOMPRA)
)
GO
-- ==== end CONTABLES ====

-- ==== CATPRODUCTO ====
-- ---------------------------------------------------------------------------------------------
-- Catálogos de producto. Codes (COD*) are numbered by the program (MAX + 1); the
-- number a user types (NUM*) is unique per company. COLOR and TALLE are keyed by their number;
-- their code only keeps the order they were created in.
-- ---------------------------------------------------------------------------------------------

CREATE TABLE CATEGORIAPRODUCTO (
    CODCATEGORIA    INT          NOT NULL PRIMARY KEY,
    NUMCATEGORIA    VARCHAR(10)  NOT NULL,
    DESCATEGORIA    VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMCATEGORIA, CODEMPRESA)
)
GO

CREATE TABLE SUBCATEGORIAPRODUCTO (
    CODSUBCATEGORIA INT          NOT NULL PRIMARY KEY,
    NUMSUBCATEGORIA VARCHAR(10)  NOT NULL,
    DESSUBCATEGORIA VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMSUBCATEGORIA, CODEMPRESA)
)
GO

-- COMPRA/VENTA 1: the family is bought / sold; PORCENTAJECOMISION the sellers' commission.
CREATE TABLE FAMILIA (
    CODFAMILIA          INT           NOT NULL PRIMARY KEY,
    NUMFAMILIA          VARCHAR(10)   NOT NULL,
    DESFAMILIA          VARCHAR(100)  NOT NULL,
    COMPRA              BIT           NOT NULL DEFAULT 0,
    VENTA               BIT           NOT NULL DEFAULT 0,
    PORCENTAJECOMISION  NUMERIC(18,2) NOT NULL DEFAULT 0,
    CODUSUARIO          INT           NULL,
    FECGRA              DATETIME      NULL,
    CODEMPRESA          INT           NOT NULL,
    UNIQUE (NUMFAMILIA, CODEMPRESA)
)
GO

CREATE TABLE LINEA (
    CODLINEA        INT          NOT NULL PRIMARY KEY,
    NUMLINEA        VARCHAR(10)  NOT NULL,
    DESLINEA        VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMLINEA, CODEMPRESA)
)
GO

CREATE TABLE RUBRO (
    CODRUBRO        INT          NOT NULL PRIMARY KEY,
    NUMRUBRO        VARCHAR(10)  NOT NULL,
    DESRUBRO        VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMRUBRO, CODEMPRESA)
)
GO

CREATE TABLE MARCA (
    CODMARCA        INT          NOT NULL PRIMARY KEY,
    NUMMARCA        VARCHAR(10)  NOT NULL,
    DESMARCA        VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMMARCA, CODEMPRESA)
)
GO

CREATE TABLE TALLE (
    CODTALLE        INT          NOT NULL,
    NUMTALLE        VARCHAR(10)  NOT NULL,
    DESTALLE        VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    PRIMARY KEY (NUMTALLE, CODEMPRESA)
)
GO

CREATE TABLE COLOR (
    CODCOLOR        INT          NOT NULL,
    NUMCOLOR        VARCHAR(10)  NOT NULL,
    DESCOLOR        VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    PRIMARY KEY (NUMCOLOR, CODEMPRESA)
)
GO

CREATE TABLE UNIDADMEDIDA (
    CODMEDIDA       INT          NOT NULL PRIMARY KEY,
    NUMMEDIDA       VARCHAR(10)  NOT NULL,
    DESMEDIDA       VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    UNIQUE (NUMMEDIDA, CODEMPRESA)
)
GO

CREATE TABLE ESTADOPRODUCTO (
    CODESTADOPRODUCTO  INT          NOT NULL PRIMARY KEY,
    NUMESTADOPRODUCTO  VARCHAR(10)  NOT NULL,
    DESESTADOPRODUCTO  VARCHAR(100) NOT NULL,
    CODUSUARIO         INT          NULL,
    FECGRA             DATETIME     NULL,
    CODEMPRESA         INT          NOT NULL,
    UNIQUE (NUMESTADOPRODUCTO, CODEMPRESA)
)
GO

CREATE TABLE ATRIBUTO1PRO (
    CODATRIBUTO1PRO  INT          NOT NULL PRIMARY KEY,
    NUMATRIBUTO1PRO  VARCHAR(10)  NOT NULL,
    DESATRIBUTO1PRO  VARCHAR(100) NOT NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL,
    UNIQUE (NUMATRIBUTO1PRO, CODEMPRESA)
)
GO

CREATE TABLE ATRIBUTO2PRO (
    CODATRIBUTO2PRO  INT          NOT NULL PRIMARY KEY,
    NUMATRIBUTO2PRO  VARCHAR(10)  NOT NULL,
    DESATRIBUTO2PRO  VARCHAR(100) NOT NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL,
    UNIQUE (NUMATRIBUTO2PRO, CODEMPRESA)
)
GO
-- ==== end CATPRODUCTO ====

-- ==== PRECIOS ====
-- ---------------------------------------------------------------------------------------------
-- Precios, costos y promociones
-- ---------------------------------------------------------------------------------------------

-- Order in which price priorities are tried (1 first). ESTADO 0 ("Habilitado" in PrecioPrioridadNuevo):
-- the priority only holds between FECHADESDE and FECHAHASTA; 1: always.
CREATE TABLE PRECIOPRIORIDAD (
    CODPRIORIDAD    INT          NOT NULL PRIMARY KEY,
    NUMPRIORIDAD    VARCHAR(10)  NOT NULL,
    DESPRIORIDAD    VARCHAR(100) NOT NULL,
    ORDEN           INT          NOT NULL,
    ESTADO          INT          NOT NULL DEFAULT 1,
    FECHADESDE      DATETIME     NULL,
    FECHAHASTA      DATETIME     NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- Price of a product per list (TIPOLISTA), currency, priority, branch and customer type.
-- PRECIOVENTA and PRECIOPROMOCION are net of IVA; CANTIDADDESDE/HASTA the quantities it holds
-- for (0 = any); CODLISTABASE/PORCENTAJE/REDONDEO copy the list's rule when the price was set.
CREATE TABLE PRECIO (
    CODPRECIO        INT           NOT NULL PRIMARY KEY,
    CODPRODUCTO      INT           NOT NULL,
    CODLISTA         INT           NOT NULL,
    CODMONEDA        INT           NOT NULL,
    CODPRIORIDAD     INT           NOT NULL,
    CODSUCURSAL      INT           NOT NULL,
    CODTIPOCLIENTE   INT           NOT NULL DEFAULT 0,
    PRECIOVENTA      NUMERIC(18,5) NOT NULL DEFAULT 0,
    PRECIOPROMOCION  NUMERIC(18,5) NOT NULL DEFAULT 0,
    VIGENCIADESDE    DATETIME      NULL,
    VIGENCIAHASTA    DATETIME      NULL,
    CANTIDADDESDE    NUMERIC(18,4) NOT NULL DEFAULT 0,
    CANTIDADHASTA    NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODLISTABASE     INT           NULL,
    PORCENTAJE       NUMERIC(18,4) NULL,
    REDONDEO         INT           NULL,
    ESTADO           INT           NOT NULL DEFAULT 0,
    CODUSUARIO       INT           NULL,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL
)
GO

-- Price lists a seller may sell with (MantenimientoListaVendedor; Pedidos reads it).
CREATE TABLE VENDEDORLISTAPRECIO (
    CODVENDEDOR     INT          NOT NULL,
    CODLISTA        INT          NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    PRIMARY KEY (CODVENDEDOR, CODLISTA)
)
GO

CREATE TABLE DESCUENTOPRODUCTO (
    CODDESCUENTO         INT           NOT NULL PRIMARY KEY,
    NUMDESCUENTO         VARCHAR(10)   NOT NULL,
    PORCENTAJEDESCUENTO  NUMERIC(18,2) NOT NULL DEFAULT 0,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO

CREATE TABLE DESCUENTOCLIENTEPRODUCTO (
    CODCLIENTE      INT          NOT NULL,
    CODPRODUCTO     INT          NOT NULL,
    CODDESCUENTO    INT          NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL,
    PRIMARY KEY (CODCLIENTE, CODPRODUCTO)
)
GO

-- Products on promotion per branch between two dates (MantenimientoPromocion): on those days
-- the price lists' PRECIOPROMOCION applies.
CREATE TABLE PRODUCTOPROMOCION (
    CODPRODUCTO     INT          NOT NULL,
    CODSUCURSAL     INT          NOT NULL,
    FECHADESDE      DATETIME     NOT NULL,
    FECHAHASTA      DATETIME     NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- Promotions (Promociones): for a product (CODPRODUCTO) or a sub-category (CODSUBCATEGORIA),
-- branch, customer type and period: buying CANTIDADPRO gives PORCENTAJEDESCUENTO % off and/or
-- CANTIDADBON units (up to CANTIDADLIMITE) of the product CODPRODUCTOREF or of the
-- sub-category CODSUBCATEGORIAREF, at IMPORTE in CODMONEDA.
CREATE TABLE PROMOCIONES (
    CODPROMOCION         INT           NOT NULL PRIMARY KEY,
    CODPRODUCTO          INT           NOT NULL DEFAULT 0,
    CODSUBCATEGORIA      INT           NOT NULL DEFAULT 0,
    CODSUCURSAL          INT           NOT NULL,
    CODTIPOCLIENTE       INT           NOT NULL DEFAULT 0,
    FECHADESDE           DATETIME      NOT NULL,
    FECHAHASTA           DATETIME      NOT NULL,
    CODMONEDA            INT           NULL,
    IMPORTE              NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODPRODUCTOREF       INT           NOT NULL DEFAULT 0,
    CODSUBCATEGORIAREF   INT           NOT NULL DEFAULT 0,
    CANTIDADPRO          NUMERIC(18,4) NOT NULL DEFAULT 0,
    PORCENTAJEDESCUENTO  NUMERIC(18,2) NOT NULL DEFAULT 0,
    CANTIDADBON          NUMERIC(18,4) NOT NULL DEFAULT 0,
    CANTIDADLIMITE       NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO
-- ==== end PRECIOS ====

-- ==== VENTAS ====
-- ---------------------------------------------------------------------------------------------
-- Ventas: customers, the sale and its lines, the receivable (instalments),
-- the cash income of a cash sale with its forms of payment, reprint authorisations and closes.
-- Amounts NUMERIC(18,5) in the sale's currency (CODMONEDA); COTIZACION1/2 its rates in the main
-- and second currency. VENTAS.ESTADO: 0 valid, 1 void (Anular). MODALIDADPAGO: 0 cash, 1 credit.
-- NUMVENTA is the printed number (branch + point of issue + number, "0010010000123"),
-- NUMVENTATIMBRADO the plain number typed/proposed; TIMBRADO the stamp it was issued under.
-- TOTALGRAVADA is net of IVA: the total is TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO.
-- ---------------------------------------------------------------------------------------------

CREATE TABLE CLIENTES (
    CODCLIENTE        INT           NOT NULL PRIMARY KEY,
    NUMCLIENTE        VARCHAR(20)   NOT NULL,
    APELLIDO          VARCHAR(100)  NOT NULL,
    NOMBRE            VARCHAR(100)  NULL,
    RUC               VARCHAR(20)   NULL,
    NUMCEDULA         VARCHAR(20)   NULL,
    DIRECCION         VARCHAR(150)  NULL,
    TELEFONO          VARCHAR(50)   NULL,
    DIRENVIO          VARCHAR(150)  NULL,
    CODLISTA          INT           NOT NULL DEFAULT 0,
    CODTIPOCLIENTE    INT           NOT NULL DEFAULT 0,
    CODTIPOATRIBUTO1  INT           NULL,
    CODVENDEDOR       INT           NULL,
    CODCOBRADOR       INT           NULL,
    CODZONA           INT           NULL,
    CODCIUDAD         INT           NULL,
    CODPLANCUENTA     INT           NULL,
    CODCONDICIONPAGO  INT           NULL,
    CODPROVEEDOR      INT           NULL,
    LIMCREDITO        NUMERIC(18,2) NOT NULL DEFAULT 0,
    DIASVENCIMIENTO   INT           NOT NULL DEFAULT 0,
    CLIENTEEXENTO     INT           NOT NULL DEFAULT 0,
    HABILITADOCHEDIF  INT           NOT NULL DEFAULT 0,
    CODSUCURSAL       INT           NULL,
    ESTADO            INT           NOT NULL DEFAULT 1,
    CODUSUARIO        INT           NULL,
    FECGRA            DATETIME      NULL,
    CODEMPRESA        INT           NOT NULL
)
GO

CREATE TABLE VENTAS (
    CODVENTA             INT           NOT NULL PRIMARY KEY,
    NUMVENTA             VARCHAR(20)   NOT NULL,
    NUMVENTATIMBRADO     VARCHAR(20)   NULL,
    TIMBRADO             VARCHAR(20)   NULL,
    SUCURSALTIMBRADO     VARCHAR(10)   NULL,
    PUNTOEXPEDICION      VARCHAR(10)   NULL,
    CODCOMPROBANTE       INT           NOT NULL,
    CODSUCURSAL          INT           NOT NULL,
    CODCLIENTE           INT           NOT NULL,
    CODVENDEDOR          INT           NULL,
    CODVENDEDORPREVENTA  INT           NULL,
    CODMONEDA            INT           NOT NULL,
    FECHAVENTA           DATETIME      NOT NULL,
    COTIZACION1          NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2          NUMERIC(18,5) NOT NULL DEFAULT 1,
    TOTALEXENTA          NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALGRAVADA         NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALIVA             NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALDESCUENTO       NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALVENTA           NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORCENTAJEDESCUENTO  NUMERIC(18,2) NOT NULL DEFAULT 0,
    IMPORTECOBRO         NUMERIC(18,5) NOT NULL DEFAULT 0,
    VUELTO               NUMERIC(18,5) NOT NULL DEFAULT 0,
    TIPOVENTA            VARCHAR(20)   NULL,
    MODALIDADPAGO        INT           NOT NULL DEFAULT 0,
    DIRENVIO             VARCHAR(150)  NULL,
    NROCELULAR           VARCHAR(50)   NULL,
    ESTADO               INT           NOT NULL DEFAULT 0,
    ESTADOIMPRESION      INT           NOT NULL DEFAULT 0,
    CODPEDIDO            INT           NULL,
    CODOT                INT           NULL,
    CODTRANSFERENCIA     INT           NULL,
    CODCENTRO            INT           NULL,
    NUMCAJA              INT           NULL,
    IPMAQUINA            VARCHAR(50)   NULL,
    CODCONVENTAS         INT           NULL,
    FECHAANULACION       DATETIME      NULL,
    CODUSUARIOANULA      INT           NULL,
    CODUSUARIO           INT           NULL,
    FECGRA               DATETIME      NULL,
    CODEMPRESA           INT           NOT NULL
)
GO

-- The lines. CODSUCURSAL is the branch the goods leave from; CODLISTA/NUMLISTA the price list;
-- PORIVA and COHEFICIENTE the product's IVA (10 and 1.1); PORDESC the % discount and DESCUENTO
-- its amount; EXENTA/GRAVADA the line amounts with IVA, IMPORTEIVA the IVA inside GRAVADA.
CREATE TABLE VENTASDETALLE (
    CODVENTA              INT           NOT NULL,
    LINEA                 INT           NOT NULL,
    CODPRODUCTO           INT           NOT NULL,
    CODLINEA              INT           NULL,
    CODSUCURSAL           INT           NOT NULL,
    CODLISTA              INT           NULL,
    NUMLISTA              VARCHAR(20)   NULL,
    CODMONEDA             INT           NULL,
    CANTIDADVENTA         NUMERIC(18,4) NOT NULL DEFAULT 0,
    PRECIOVENTABRUTO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    PRECIOVENTANETO       NUMERIC(18,5) NOT NULL DEFAULT 0,
    PRECIOVENTALISTA      NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOPROMEDIO         NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOULTIMO           NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORIVA                NUMERIC(18,2) NOT NULL DEFAULT 0,
    COHEFICIENTE          NUMERIC(18,5) NOT NULL DEFAULT 1,
    PORDESC               NUMERIC(18,2) NOT NULL DEFAULT 0,
    PORCENCOMI            NUMERIC(18,2) NOT NULL DEFAULT 0,
    DESCUENTO             NUMERIC(18,5) NOT NULL DEFAULT 0,
    EXENTA                NUMERIC(18,5) NOT NULL DEFAULT 0,
    GRAVADA               NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTEIVA            NUMERIC(18,5) NOT NULL DEFAULT 0,
    NUMCELULAR            VARCHAR(50)   NULL,
    CODPRODUCTOPROMOCION  INT           NULL,
    FECHAVCTO             DATETIME      NULL,
    LOTE                  VARCHAR(50)   NULL,
    CODEMPRESA            INT           NOT NULL,
    PRIMARY KEY (CODVENTA, LINEA)
)
GO

-- The receivable of a credit sale: one row per instalment; SALDOCUOTA what is still owed.
CREATE TABLE FACTURACOBRAR (
    CODVENTA           INT           NOT NULL,
    NUMEROCUOTA        INT           NOT NULL,
    CODCLIENTE         INT           NOT NULL,
    CODMONEDA          INT           NOT NULL,
    IMPORTECUOTA       NUMERIC(18,5) NOT NULL DEFAULT 0,
    SALDOCUOTA         NUMERIC(18,5) NOT NULL DEFAULT 0,
    FECHAVENCIMIENTO   DATETIME      NOT NULL,
    ESTADO             INT           NOT NULL DEFAULT 0,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODVENTA, NUMEROCUOTA)
)
GO

-- Forms of payment the till takes (NUMFORCOBRO: EFE cash, CHE cheque, TAR card, NC credit
-- note; the first three letters choose the detail asked). PRIORIDAD 1 is proposed first.
CREATE TABLE TIPOFORMACOBRO (
    CODFORCOBRO     INT          NOT NULL PRIMARY KEY,
    NUMFORCOBRO     VARCHAR(10)  NOT NULL,
    DESFORCOBRO     VARCHAR(100) NOT NULL,
    PRIORIDAD       INT          NOT NULL DEFAULT 0,
    CAJA            INT          NOT NULL DEFAULT 1,
    ESTADO          INT          NOT NULL DEFAULT 1,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- A cash income at a till (NUMCAJA of CAJA): a cash sale's payment.
CREATE TABLE CAJAINGRESOS (
    CODINGRESO      INT           NOT NULL PRIMARY KEY,
    NUMCAJA         INT           NOT NULL,
    CODCOBRADOR     INT           NULL,
    CODSUCURSAL     INT           NULL,
    FECINGRESO      DATETIME      NOT NULL,
    CODMONEDA       INT           NOT NULL,
    COTIZACION1     NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2     NUMERIC(18,5) NOT NULL DEFAULT 1,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    VUELTO          NUMERIC(18,5) NOT NULL DEFAULT 0,
    ESTADO          INT           NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE CAJAFACTURASCOBRADAS (
    CODINGRESO      INT           NOT NULL,
    CODVENTA        INT           NOT NULL,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL,
    PRIMARY KEY (CODINGRESO, CODVENTA)
)
GO

-- The forms of payment of an income (CODFORMACOBRO numbers them), in their own currency.
CREATE TABLE CAJAFORMACOBRO (
    CODINGRESO      INT           NOT NULL,
    CODFORMACOBRO   INT           NOT NULL,
    CODFORCOBRO     INT           NOT NULL,
    CODMONEDA       INT           NOT NULL,
    COTIZACION1     NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2     NUMERIC(18,5) NOT NULL DEFAULT 1,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL,
    PRIMARY KEY (CODINGRESO, CODFORMACOBRO)
)
GO

CREATE TABLE CAJACHEQUESRECIBIDOS (
    CODINGRESO      INT           NOT NULL,
    CODFORMACOBRO   INT           NOT NULL,
    CODBANCO        INT           NOT NULL,
    NUMCHEQUE       VARCHAR(30)   NOT NULL,
    CODESTADO       INT           NULL,
    LIBRADOR        VARCHAR(100)  NULL,
    FECHAVENCIMIENTO DATETIME     NULL,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE CAJATARJETA (
    CODINGRESO      INT           NOT NULL,
    CODFORMACOBRO   INT           NOT NULL,
    CODTARJETA      INT           NOT NULL,
    NUMTARJETA      VARCHAR(30)   NULL,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE CAJANOTACREDITO (
    CODINGRESO      INT           NOT NULL,
    CODFORMACOBRO   INT           NOT NULL,
    CODFORCOBRO     INT           NOT NULL,
    NUMNOTACREDITO  VARCHAR(30)   NOT NULL,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL
)
GO

-- Stock of a product per branch and lot (products sold by expiry date, PRODUCTOS.MANEJAVENC 1).
CREATE TABLE PRODUCTOSUCURSALVENCIMIENTO (
    CODPRODUCTO     INT           NOT NULL,
    CODSUCURSAL     INT           NOT NULL,
    FECHAVCTO       DATETIME      NOT NULL,
    LOTE            VARCHAR(50)   NOT NULL DEFAULT '',
    CANTIDAD        NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

-- A customer's state (CLIENTES.CODTIPOATRIBUTO1): "INACTIVO" bars sales and orders.
CREATE TABLE TIPOATRIBUTO1 (
    CODTIPOATRIBUTO1  INT          NOT NULL PRIMARY KEY,
    NUMTIPOATRIBUTO1  VARCHAR(10)  NOT NULL,
    DESTIPOATRIBUTO1  VARCHAR(100) NOT NULL,
    CODUSUARIO        INT          NULL,
    FECGRA            DATETIME     NULL,
    CODEMPRESA        INT          NOT NULL
)
GO

-- What else may hold a sale, so that it can no longer be changed, voided or deleted: payments
-- applied to it (FACTURAAFECTADA, from payroll FACTURAAFECTADARRHH), the sales ledger
-- (CONVENTAS; VENTAS.CODCONVENTAS) and accounting entries (MOVIASIENTOMOVI).
CREATE TABLE FACTURAAFECTADA (
    CODCOBRANZA     INT           NOT NULL,
    CODVENTA        INT           NOT NULL,
    NUMEROCUOTA     INT           NOT NULL DEFAULT 0,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE FACTURAAFECTADARRHH (
    CODLIQUIDACION  INT           NOT NULL,
    CODVENTA        INT           NOT NULL,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE CONVENTAS (
    CODCONVENTAS    INT           NOT NULL,
    CODVENTA        INT           NOT NULL,
    FECHA           DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE MOVIASIENTOMOVI (
    CODASIENTO       INT          NOT NULL,
    CODVENTA         INT          NULL,
    CODTRANSFERENCIA INT          NULL,
    CODPAGANZAS      INT          NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

-- A sale that invoices a work order (O.T.) or a transfer to a sub-agent (ACR).
CREATE TABLE VENTASOT (
    CODVENTA        INT           NOT NULL,
    CODOT           INT           NOT NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE VENTASASR (
    CODVENTA         INT           NOT NULL,
    CODTRANSFERENCIA INT           NOT NULL,
    CODEMPRESA       INT           NOT NULL
)
GO

-- Work orders (O.T.) a sale may invoice once closed (FECHACIERRE): their labour (IMPORTEMANOOBRA,
-- sold as the product VENTASCONFIG.MANOOBRA), the materials taken for them (OTPEDIDO) less what
-- came back (OTDEVOLUCIONCABECERA/OTDEVOLUCIONDETALLE).
CREATE TABLE OTCABECERA (
    CODOT            INT           NOT NULL PRIMARY KEY,
    NUMOT            VARCHAR(20)   NOT NULL,
    CODCLIENTE       INT           NOT NULL,
    FECHAPROCESO     DATETIME      NULL,
    FECHAMOVIMIENTO  DATETIME      NULL,
    FECHACIERRE      DATETIME      NULL,
    IMPORTEMANOOBRA  NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA       INT           NOT NULL
)
GO

CREATE TABLE OTPEDIDO (
    CODOTPEDIDO     INT           NOT NULL,
    CODOT           INT           NOT NULL,
    CODPRODUCTO     INT           NOT NULL,
    CANTIDAD        NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE OTDEVOLUCIONCABECERA (
    CODOTDEVOLUCION INT           NOT NULL PRIMARY KEY,
    CODOTPEDIDO     INT           NOT NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

CREATE TABLE OTDEVOLUCIONDETALLE (
    CODOTDEVOLUCION INT           NOT NULL,
    CODPRODUCTO     INT           NOT NULL,
    CANTIDAD        NUMERIC(18,4) NOT NULL DEFAULT 0
)
GO

-- Banks, card types and cheque states that the forms of payment name.
CREATE TABLE BANCO (
    CODBANCO        INT          NOT NULL PRIMARY KEY,
    NUMBANCO        VARCHAR(10)  NOT NULL,
    DESBANCO        VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

CREATE TABLE TIPOTARJETA (
    CODTARJETA      INT          NOT NULL PRIMARY KEY,
    NUMTIPOTARJE    VARCHAR(10)  NOT NULL,
    DESTARJETA      VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

CREATE TABLE ESTADOCHEQUE (
    CODESTADO       INT          NOT NULL PRIMARY KEY,
    NUMESTADO       VARCHAR(10)  NOT NULL,
    DESESTADO       VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO

-- The TPY ranges sold in a sale (the stock items themselves get the sale's CODVENTA).
CREATE TABLE VENTASTARJETAS (
    CODVENTA        INT          NOT NULL,
    LIN             INT          NOT NULL,
    CODPRODUCTO     INT          NOT NULL,
    CODSUCURSAL     INT          NULL,
    RANGO1          VARCHAR(30)  NOT NULL,
    RANGO2          VARCHAR(30)  NOT NULL,
    CANTIDAD        INT          NOT NULL DEFAULT 0,
    CODEMPRESA      INT          NOT NULL
)
GO

-- A till closed for a day (SentCierreCaja.VerificarCierre, the sale's and Anular's checks).
CREATE TABLE CIERRECAJA (
    CODCIERRE       INT           NOT NULL PRIMARY KEY,
    NUMCAJA         INT           NOT NULL,
    FECHACIERRE     DATETIME      NOT NULL,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

-- The income accounts a sale's amount goes to (VentasTipoIngreso): one row per account, centre
-- and income type; MOVIMIENTO 1 debit, 0 credit.
CREATE TABLE VENTASTIPOINGRESO (
    CODVENTA         INT           NOT NULL,
    LIN              INT           NOT NULL,
    CODPLANCUENTA    INT           NULL,
    CODCENTRO        INT           NULL,
    CODTIPOGASTO     INT           NULL,
    IMPORTEEXENTA    NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTEGRAVADA   NUMERIC(18,5) NOT NULL DEFAULT 0,
    MOVIMIENTO       INT           NOT NULL DEFAULT 0,
    CODEMPRESA       INT           NOT NULL
)
GO

-- Reprints: each reprint of a voucher, and the authorisation (AUTORIZADO 1) that allows one.
CREATE TABLE REIMPRESIONVENTA (
    CODREIMPRESION  INT           NOT NULL PRIMARY KEY,
    CODVENTA        INT           NOT NULL,
    CODSUCURSAL     INT           NULL,
    CODCOMPROBANTE  INT           NULL,
    NUMVENTA        VARCHAR(20)   NULL,
    AUTORIZADO      INT           NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

-- The day's close of the tickets of a till (CierreTicket): the range of tickets it covers.
CREATE TABLE CIERRETICKET (
    CODIGO          INT           NOT NULL PRIMARY KEY,
    CODSUCURSAL     INT           NOT NULL,
    NUMCAJA         INT           NOT NULL,
    CODCOMPROBANTE  INT           NOT NULL,
    IP              VARCHAR(50)   NULL,
    FECHAPROCESO    DATETIME      NOT NULL,
    NROTICKET       VARCHAR(20)   NULL,
    DESDE           VARCHAR(20)   NULL,
    HASTA           VARCHAR(20)   NULL,
    CANTIDAD        INT           NOT NULL DEFAULT 0,
    TOTALEXENTA     NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALGRAVADA    NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALIVA        NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTAL           NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

-- The tickets a close (CIERRETICKET.CODIGO) covered.
CREATE TABLE VENTASCIERRE (
    CODIGO          INT           NOT NULL,
    CODVENTA        INT           NOT NULL,
    CODEMPRESA      INT           NOT NULL,
    PRIMARY KEY (CODIGO, CODVENTA)
)
GO

INSERT INTO TIPOFORMACOBRO (CODFORCOBRO, NUMFORCOBRO, DESFORCOBRO, PRIORIDAD, CAJA, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, 'EFE', 'EFECTIVO', 1, 1, 1, 1, GETDATE(), 1)
GO

INSERT INTO TIPOFORMACOBRO (CODFORCOBRO, NUMFORCOBRO, DESFORCOBRO, PRIORIDAD, CAJA, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (2, 'CHE', 'CHEQUE', 0, 1, 1, 1, GETDATE(), 1)
GO

INSERT INTO TIPOFORMACOBRO (CODFORCOBRO, NUMFORCOBRO, DESFORCOBRO, PRIORIDAD, CAJA, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (3, 'TAR', 'TARJETA', 0, 1, 1, 1, GETDATE(), 1)
GO

INSERT INTO TIPOFORMACOBRO (CODFORCOBRO, NUMFORCOBRO, DESFORCOBRO, PRIORIDAD, CAJA, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (4, 'NC', 'NOTA DE CREDITO', 0, 0, 1, 1, GETDATE(), 1)
GO
-- ==== end VENTAS ====

-- ==== GEOGRAFIA ====
-- ---------------------------------------------------------------------------------------------
-- Catálogos: geografía, sucursales y monedas. A country has departments, a department
-- cities, a city zones, a zone branches (SUCURSAL.CODZONA); a row that another refers to is not
-- deleted. SUBZONACLIENTE are the customers' segments; CIRCUITO the sellers' circuits, each on a
-- route of CIRCUITORUTA (seeded: no screen keeps routes). SUCURSALLIMITEPROD: the most of a
-- product a branch may hold. MONEDA, COTIZACION and SUCURSAL are created at the start.
-- ---------------------------------------------------------------------------------------------
CREATE TABLE PAIS (
    CODPAIS          INT          NOT NULL PRIMARY KEY,
    NUMPAIS          VARCHAR(10)  NOT NULL,
    DESPAIS          VARCHAR(100) NOT NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

CREATE TABLE DEPARTAMENTO (
    CODDEPARTAMENTO  INT          NOT NULL PRIMARY KEY,
    NUMDEPARTAMENTO  VARCHAR(10)  NOT NULL,
    DESDEPARTAMENTO  VARCHAR(100) NOT NULL,
    CODPAIS          INT          NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

CREATE TABLE CIUDAD (
    CODCIUDAD        INT          NOT NULL PRIMARY KEY,
    NUMCIUDAD        VARCHAR(10)  NOT NULL,
    DESCIUDAD        VARCHAR(100) NOT NULL,
    CODDEPARTAMENTO  INT          NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

CREATE TABLE ZONA (
    CODZONA          INT          NOT NULL PRIMARY KEY,
    NUMZONA          VARCHAR(10)  NOT NULL,
    DESZONA          VARCHAR(100) NOT NULL,
    CODCIUDAD        INT          NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

CREATE TABLE SUBZONACLIENTE (
    CODSUBZONA       INT          NOT NULL PRIMARY KEY,
    NUMSUBZONA       VARCHAR(10)  NOT NULL,
    DESSUBZONA       VARCHAR(100) NOT NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

CREATE TABLE CIRCUITORUTA (
    CODRUTA          INT          NOT NULL PRIMARY KEY,
    NUMRUTA          VARCHAR(10)  NOT NULL,
    DESRUTA          VARCHAR(100) NOT NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

CREATE TABLE CIRCUITO (
    CODCIRCUITO      INT          NOT NULL PRIMARY KEY,
    NUMCIRCUITO      VARCHAR(10)  NOT NULL,
    DESCIRCUITO      VARCHAR(100) NOT NULL,
    CODRUTA          INT          NULL,
    CODUSUARIO       INT          NULL,
    FECGRA           DATETIME     NULL,
    CODEMPRESA       INT          NOT NULL
)
GO

CREATE TABLE SUCURSALLIMITEPROD (
    CODSUCURSAL      INT           NOT NULL,
    CODPRODUCTO      INT           NOT NULL,
    CANTIDADMAXIMA   NUMERIC(18,4) NOT NULL DEFAULT 0,
    CODUSUARIO       INT           NULL,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODSUCURSAL, CODPRODUCTO)
)
GO

INSERT INTO CIRCUITORUTA (CODRUTA, NUMRUTA, DESRUTA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (1, '1', 'RUTA 1 - CENTRO', 1, GETDATE(), 1)
GO
INSERT INTO CIRCUITORUTA (CODRUTA, NUMRUTA, DESRUTA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (2, '2', 'RUTA 2 - NORTE', 1, GETDATE(), 1)
GO
INSERT INTO CIRCUITORUTA (CODRUTA, NUMRUTA, DESRUTA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (3, '3', 'RUTA 3 - SUR', 1, GETDATE(), 1)
GO
-- ==== end GEOGRAFIA ====

-- ==== TELEFONIA ====
-- Telephony items kept one by one: equipment by ESN, SIM cards, TPYs. ESTADO 0 while in stock
-- at CODSUCURSAL, 1 once out (sold, adjusted down); the COD* of the movements that touched the
-- item (purchase, sale, last transfer, adjustment, inventory) tell its history (ConsultaESN).
CREATE TABLE EQUIPOSSTOCK (
    CODEQUIPO         INT          NOT NULL PRIMARY KEY,
    ESN               VARCHAR(30)  NOT NULL,
    CODPRODUCTO       INT          NOT NULL,
    CODSUCURSAL       INT          NOT NULL,
    ESTADO            INT          NOT NULL DEFAULT 0,
    CODCOMPRA         INT          NULL,
    CODVENTA          INT          NULL,
    CODTRANSFERENCIA  INT          NULL,
    CODAJUSTE         INT          NULL,
    CODINVENTARIO     INT          NULL,
    FECHACONFORMIDAD  DATETIME     NULL,
    NUMSERVICIO       VARCHAR(30)  NULL,
    CODUSUARIO        INT          NULL,
    FECGRA            DATETIME     NULL,
    CODEMPRESA        INT          NOT NULL
)
GO

CREATE TABLE SIMCCARDSTOCK (
    CODSIMCARD        INT          NOT NULL PRIMARY KEY,
    NUMSINCARD        VARCHAR(30)  NOT NULL,
    NUMTELEFONO       VARCHAR(30)  NULL,
    CODPRODUCTO       INT          NOT NULL,
    CODSUCURSAL       INT          NOT NULL,
    ESTADO            INT          NOT NULL DEFAULT 0,
    CODCOMPRA         INT          NULL,
    CODVENTA          INT          NULL,
    CODTRANSFERENCIA  INT          NULL,
    CODAJUSTE         INT          NULL,
    CODINVENTARIO     INT          NULL,
    FECHACONFORMIDAD  DATETIME     NULL,
    NUMSERVICIO       VARCHAR(30)  NULL,
    CODUSUARIO        INT          NULL,
    FECGRA            DATETIME     NULL,
    CODEMPRESA        INT          NOT NULL
)
GO

CREATE TABLE TPYSTOCK (
    CODTPY            INT          NOT NULL PRIMARY KEY,
    NUMPTY            VARCHAR(30)  NOT NULL,
    CODPRODUCTO       INT          NOT NULL,
    CODSUCURSAL       INT          NOT NULL,
    ESTADO            INT          NOT NULL DEFAULT 0,
    CODCOMPRA         INT          NULL,
    CODVENTA          INT          NULL,
    CODTRANSFERENCIA  INT          NULL,
    CODAJUSTE         INT          NULL,
    CODINVENTARIO     INT          NULL,
    FECHACONFORMIDAD  DATETIME     NULL,
    NUMSERVICIO       VARCHAR(30)  NULL,
    CODUSUARIO        INT          NULL,
    FECGRA            DATETIME     NULL,
    CODEMPRESA        INT          NOT NULL
)
GO

-- Advances paid to agents (PlanillaAdelantosExcel): one operation per imported sheet, its lines
-- one per agent (AGECOD = PROVEEDOR.NUMEROTOL). ESTADO/ESTADOMINI/ESTADOGIRO (1/0): payment
-- authorized by bank debit, mini-load or remittance; ACTIVO 1 until the sheet is deactivated.
CREATE TABLE ADELANTOS (
    CODOPERACION      INT          NOT NULL PRIMARY KEY,
    MES               INT          NOT NULL,
    ANHO              INT          NOT NULL,
    FECHAADELANTO     DATETIME     NULL,
    FECHADESDE        DATETIME     NULL,
    FECHAHASTA        DATETIME     NULL,
    CODUSUARIO        INT          NULL,
    FECGRA            DATETIME     NULL,
    CODEMPRESA        INT          NOT NULL
)
GO

CREATE TABLE ADELANTOSDETALLE (
    CODOPERACION      INT           NOT NULL,
    CODSECUENCIA      INT           NOT NULL,
    AGECOD            VARCHAR(20)   NOT NULL,
    CEDULA            VARCHAR(20)   NULL,
    INTERB            VARCHAR(30)   NULL,
    NROZONA           VARCHAR(10)   NULL,
    DESZONA           VARCHAR(100)  NULL,
    AGENTE            VARCHAR(150)  NULL,
    ADELANTO          NUMERIC(18,2) NOT NULL DEFAULT 0,
    FECHAADELANTO     DATETIME      NULL,
    ANHO              INT           NOT NULL,
    MES               INT           NOT NULL,
    ACTIVO            INT           NOT NULL DEFAULT 1,
    ESTADO            INT           NOT NULL DEFAULT 0,
    ESTADOMINI        INT           NOT NULL DEFAULT 0,
    ESTADOGIRO        INT           NOT NULL DEFAULT 0,
    CODUSUARIO        INT           NULL,
    FECGRA            DATETIME      NULL,
    CODEMPRESA        INT           NOT NULL,
    PRIMARY KEY (CODOPERACION, CODSECUENCIA)
)
GO

-- Transfers between branches (header): CODSUCURSAL from, SUCURSALDESTINO to; ConsultaESN shows
-- an item's last one. Created here because this area needs it first.
CREATE TABLE TRANSFERENCIAS (
    CODTRANSFERENCIA    INT           NOT NULL PRIMARY KEY,
    NUMTRANSFERENCIA    VARCHAR(20)   NOT NULL,
    CODSUCURSAL         INT           NOT NULL,
    SUCURSALDESTINO     INT           NOT NULL,
    CODCOMPROBANTE      INT           NULL,
    CODMONEDA           INT           NULL,
    COTIZACION1         NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2         NUMERIC(18,5) NOT NULL DEFAULT 1,
    FECHATRANSFERENCIA  DATETIME      NOT NULL,
    ESTADO              INT           NOT NULL DEFAULT 0,
    REFERENCIA          VARCHAR(100)  NULL,
    TIMBRADO            VARCHAR(20)   NULL,
    CODCHOFER           INT           NULL,
    CODCLIENTE          INT           NULL,
    CODACOPIO           INT           NULL,
    ASR                 INT           NULL,
    CODUSUARIO          INT           NULL,
    FECGRA              DATETIME      NULL,
    CODEMPRESA          INT           NOT NULL
)
GO
-- The rubros that the Excel imports write out carry the product line they belong to.
ALTER TABLE RUBRO ADD CODLINEA INT NULL
GO
-- Imported account statements (PlanillaOrdenTrabajo): a row without an operation number takes
-- the next one above the highest stored.
CREATE TABLE IMPORTARDATOS (
    CODOPERACION    INT           NOT NULL PRIMARY KEY
)
GO
-- ==== end TELEFONIA ====

-- ==== AJUSTES ====
-- Stock adjustments (Ajustes, AjustesNuevo): TIPOAJUSTE 1 in more (en más), 0 in less.
CREATE TABLE AJUSTE (
    CODAJUSTE         INT           NOT NULL PRIMARY KEY,
    NUMAJUSTE         VARCHAR(20)   NOT NULL,
    CODSUCURSAL       INT           NOT NULL,
    CODCOMPROBANTE    INT           NULL,
    CODCONCEPTO       INT           NULL,
    CODMONEDA         INT           NULL,
    COTIZACION1       NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2       NUMERIC(18,5) NOT NULL DEFAULT 1,
    FECHAAJUSTE       DATETIME      NOT NULL,
    FECHAVENCIMIENTO  DATETIME      NULL,
    TIPOAJUSTE        INT           NOT NULL DEFAULT 1,
    TOTALCOSTOAJUSTE  NUMERIC(18,5) NOT NULL DEFAULT 0,
    IPMAQUINA         VARCHAR(50)   NULL,
    CODUSUARIO        INT           NULL,
    FECGRA            DATETIME      NULL,
    CODEMPRESA        INT           NOT NULL
)
GO

CREATE TABLE AJUSTEDETALLE (
    CODAJUSTE         INT           NOT NULL,
    LINEA             INT           NOT NULL,
    CODPRODUCTO       INT           NOT NULL,
    CANTIDADAJUSTE    NUMERIC(18,4) NOT NULL DEFAULT 0,
    COSTOULTIMO       NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOPROMEDIO     NUMERIC(18,5) NOT NULL DEFAULT 0,
    FECHAVCTO         DATETIME      NULL,
    LOTE              VARCHAR(30)   NULL,
    CODUSUARIO        INT           NULL,
    FECGRA            DATETIME      NULL,
    CODEMPRESA        INT           NOT NULL,
    PRIMARY KEY (CODAJUSTE, LINEA)
)
GO

-- The concept that a new adjustment proposes (PRIORIDAD 1).
ALTER TABLE CONCEPTO ADD PRIORIDAD INT NOT NULL DEFAULT 0
GO

INSERT INTO CONCEPTO (CODCONCEPTO, NUMCONCEPTO, DESCONCEPTO, PRIORIDAD, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, '1', 'AJUSTE DE STOCK', 1, 1, GETDATE(), 1)
GO
-- ==== end AJUSTES ====
-- ==== INVENTARIO ====
-- Inventory counts (Inventario, inventariomigr): the counted CANTIDAD of each product at the
-- branch; the closes (CierreInventario*) set the branch stock from them.
CREATE TABLE INVENTARIO (
    CODINVENTARIO     INT           NOT NULL PRIMARY KEY,
    NUMINVENTARIO     VARCHAR(20)   NOT NULL,
    CODSUCURSAL       INT           NOT NULL,
    CODCOMPROBANTE    INT           NULL,
    CODMONEDA         INT           NULL,
    COTIZACION1       NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2       NUMERIC(18,5) NOT NULL DEFAULT 1,
    FECHAINVENTARIO   DATETIME      NOT NULL,
    ESTADO            INT           NOT NULL DEFAULT 0,
    TIPOINVENTARIO    INT           NOT NULL DEFAULT 0,
    IPMAQUINA         VARCHAR(50)   NULL,
    CODUSUARIO        INT           NULL,
    FECGRA            DATETIME      NULL,
    CODEMPRESA        INT           NOT NULL
)
GO

CREATE TABLE INVENTARIODETALLE (
    CODINVENTARIO     INT           NOT NULL,
    LINEA             INT           NOT NULL,
    CODPRODUCTO       INT           NOT NULL,
    CANTIDAD          NUMERIC(18,4) NOT NULL DEFAULT 0,
    COSTOULTIMO       NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOPROMEDIO     NUMERIC(18,5) NOT NULL DEFAULT 0,
    VENCIMIENTO       DATETIME      NULL,
    LOTE              VARCHAR(30)   NULL,
    CODUSUARIO        INT           NULL,
    FECGRA            DATETIME      NULL,
    CODEMPRESA        INT           NOT NULL,
    PRIMARY KEY (CODINVENTARIO, LINEA)
)
GO
-- ==== end INVENTARIO ====

-- ==== INFORMES ====
-- ---------------------------------------------------------------------------------------------
-- Informes: what the report screens read that no other area keeps.
-- ---------------------------------------------------------------------------------------------

-- The listings' ranges: customers by date of entry, suppliers by zone.
ALTER TABLE CLIENTES ADD FECHAINGRESO DATETIME NULL
GO
ALTER TABLE PROVEEDOR ADD CODZONA INT NULL
GO

-- POS collections (RangoCobranzasPOS): the card terminals (EQUIPOSPOS), the cashiers that
-- charge through them (FACTURADOR), and each charge as the terminal's day file reports it
-- (COBRANZASPOS: FECHAPROCESO the day processed, IMPORTE in the main currency).
CREATE TABLE EQUIPOSPOS (
    CODEQUIPO       INT          NOT NULL PRIMARY KEY,
    NUMEQUIPO       VARCHAR(10)  NOT NULL,
    DESEQUIPO       VARCHAR(100) NOT NULL,
    CODSUCURSAL     INT          NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO
CREATE TABLE FACTURADOR (
    CODFACTURADOR   INT          NOT NULL PRIMARY KEY,
    NUMFACTURADOR   VARCHAR(10)  NOT NULL,
    DESFACTURADOR   VARCHAR(100) NOT NULL,
    CODUSUARIO      INT          NULL,
    FECGRA          DATETIME     NULL,
    CODEMPRESA      INT          NOT NULL
)
GO
CREATE TABLE COBRANZASPOS (
    CODCOBRANZA     INT           NOT NULL PRIMARY KEY,
    CODEQUIPO       INT           NOT NULL,
    CODFACTURADOR   INT           NOT NULL,
    FECHAPROCESO    DATETIME      NOT NULL,
    NUMCOMPROBANTE  VARCHAR(20)   NULL,
    TARJETA         VARCHAR(50)   NULL,
    IMPORTE         NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NOT NULL
)
GO

-- Purchases (the purchase reports; no screen of the jobs enters them: the Compras area's
-- returns, payments and telephony imports read them). Amounts in the purchase's currency
-- (CODMONEDA; COTIZACION1 its rate in the main one). A line's cost COSTOBRUTO includes its IVA
-- (IVA, the percentage). VERIFICADO 1 once checked against the goods; PDA 1 when loaded from a
-- handheld; CODCENTRO the cost centre an expense is charged to.
CREATE TABLE COMPRAS (
    CODCOMPRA        INT           NOT NULL PRIMARY KEY,
    NUMCOMPRA        VARCHAR(20)   NOT NULL,
    NROTIMBRADO      VARCHAR(20)   NULL,
    NROORDEN         VARCHAR(20)   NULL,
    CODCOMPROBANTE   INT           NOT NULL,
    CODSUCURSAL      INT           NOT NULL,
    CODPROVEEDOR     INT           NOT NULL,
    CODMONEDA        INT           NOT NULL,
    FECHACOMPRA      DATETIME      NOT NULL,
    COTIZACION1      NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2      NUMERIC(18,5) NOT NULL DEFAULT 1,
    TOTALEXENTA      NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALGRAVADA     NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALIVA         NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALCOMPRA      NUMERIC(18,5) NOT NULL DEFAULT 0,
    MODALIDADPAGO    INT           NOT NULL DEFAULT 0,
    VERIFICADO       INT           NOT NULL DEFAULT 0,
    PDA              INT           NOT NULL DEFAULT 0,
    CODCENTRO        INT           NULL,
    ESTADO           INT           NOT NULL DEFAULT 0,
    CODUSUARIO       INT           NULL,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL
)
GO
CREATE TABLE COMPRASDETALLE (
    CODCOMPRA        INT           NOT NULL,
    LINEA            INT           NOT NULL,
    CODPRODUCTO      INT           NOT NULL,
    CODSUCURSAL      INT           NULL,
    CANTIDADCOMPRA   NUMERIC(18,4) NOT NULL DEFAULT 0,
    COSTOBRUTO       NUMERIC(18,5) NOT NULL DEFAULT 0,
    IVA              NUMERIC(18,2) NOT NULL DEFAULT 0,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODCOMPRA, LINEA)
)
GO

-- Control de Rentabilidad's saved runs (Guardar Datos): per user, the summary rows (DWRENTA)
-- and the movements behind them (DWRENTADETALLE), replaced on each save.
CREATE TABLE DWRENTA (
    CODUSUARIO       INT           NOT NULL,
    LINEA            INT           NOT NULL,
    GRUPO            VARCHAR(30)   NULL,
    NUMPLAN          VARCHAR(30)   NULL,
    DESPLAN          VARCHAR(100)  NULL,
    NUMSUCURSAL      VARCHAR(10)   NULL,
    DESSUCURSAL      VARCHAR(100)  NULL,
    NUMCENTRO        VARCHAR(10)   NULL,
    DESCENTRO        VARCHAR(100)  NULL,
    DIVISION         VARCHAR(100)  NULL,
    IMPORTE          NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTE2         NUMERIC(18,5) NOT NULL DEFAULT 0,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODUSUARIO, LINEA, CODEMPRESA)
)
GO
CREATE TABLE DWRENTADETALLE (
    CODUSUARIO       INT           NOT NULL,
    LINEA            INT           NOT NULL,
    FECHA            DATETIME      NULL,
    COMPROBANTE      VARCHAR(30)   NULL,
    DETALLE          VARCHAR(150)  NULL,
    GRUPO            VARCHAR(30)   NULL,
    NUMPLAN          VARCHAR(30)   NULL,
    DESPLAN          VARCHAR(100)  NULL,
    NUMSUCURSAL      VARCHAR(10)   NULL,
    DESSUCURSAL      VARCHAR(100)  NULL,
    NUMCENTRO        VARCHAR(10)   NULL,
    DESCENTRO        VARCHAR(100)  NULL,
    DIVISION         VARCHAR(100)  NULL,
    IMPORTE          NUMERIC(18,5) NOT NULL DEFAULT 0,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODUSUARIO, LINEA, CODEMPRESA)
)
GO

-- Diferencia de Inventario (after the close): the depot's stock that closing a count replaced,
-- which the inventory close records on each counted line (NULL: not recorded).
ALTER TABLE INVENTARIODETALLE ADD STOCKANTERIOR NUMERIC(18,4) NULL
GO
-- The searches of the reports: products without a lot (LOTE empty) and the supplier's stamp.
ALTER TABLE PRODUCTOS ADD LOTE VARCHAR(30) NOT NULL DEFAULT ''
GO
ALTER TABLE PROVEEDOR ADD NROTIMBRADO VARCHAR(20) NULL
GO
-- ==== end INFORMES ====

-- ==== COMPRAS ====
-- ---------------------------------------------------------------------------------------------
-- Compras and what the sub agents' commissions read of the purchases.
-- ---------------------------------------------------------------------------------------------

-- A purchase from a sub agent (his commission invoice) carries the agent's number NUMEROTOL
-- (PROVEEDOR.NUMEROTOL); FECHACOBRO the day it was collected; TOTALDESCUENTO and TOTALRETENCION
-- what is withheld from its TOTALCOMPRA when paid.
ALTER TABLE COMPRAS ADD NUMEROTOL VARCHAR(20) NULL
GO
ALTER TABLE COMPRAS ADD FECHACOBRO DATETIME NULL
GO
ALTER TABLE COMPRAS ADD TOTALDESCUENTO NUMERIC(18,5) NOT NULL DEFAULT 0
GO
ALTER TABLE COMPRAS ADD TOTALRETENCION NUMERIC(18,5) NOT NULL DEFAULT 0
GO
-- How a purchase is paid: one line per payment form (TIPOPAGO).
CREATE TABLE COMPRASFORMAPAGO (
    CODCOMPRA        INT           NOT NULL,
    LINEA            INT           NOT NULL,
    CODTIPOPAGO      INT           NOT NULL,
    IMPORTE          NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODCOMPRA, LINEA)
)
GO
-- A purchase line's expiry and lot (returned as they were bought).
ALTER TABLE COMPRASDETALLE ADD FECHAVCTO DATETIME NULL
GO
ALTER TABLE COMPRASDETALLE ADD LOTE VARCHAR(50) NULL
GO

-- Purchase orders (OrdenCompra): numbered by the machine's range of the voucher type (DETPC);
-- ESTADO 1 once accepted (no longer changed nor deleted). Amounts in the order's currency
-- (CODMONEDA, COTIZACION1/2 its rates); a line's COSTO includes its IVA (PORCENTAJEIVA).
CREATE TABLE ORDENCOMPRA (
    CODORDENCOMPRA   INT           NOT NULL PRIMARY KEY,
    NUMORDENCOMPRA   VARCHAR(20)   NOT NULL,
    CODCOMPROBANTE   INT           NOT NULL,
    CODSUCURSAL      INT           NOT NULL,
    CODPROVEEDOR     INT           NOT NULL,
    CODMONEDA        INT           NOT NULL,
    CODTRANSPORTE    INT           NULL,
    NUMRESPONSABLE   VARCHAR(20)   NULL,
    FECHAORDEN       DATETIME      NOT NULL,
    PLAZO            VARCHAR(50)   NULL,
    COTIZACION1      NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2      NUMERIC(18,5) NOT NULL DEFAULT 1,
    TOTALORDEN       NUMERIC(18,5) NOT NULL DEFAULT 0,
    ESTADO           INT           NOT NULL DEFAULT 0,
    IPMAQUINA        VARCHAR(50)   NULL,
    CODUSUARIO       INT           NULL,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL
)
GO
CREATE TABLE ORDENCOMPRADETALLE (
    CODORDENCOMPRA   INT           NOT NULL,
    LINEA            INT           NOT NULL,
    CODPRODUCTO      INT           NOT NULL,
    CANTIDAD         NUMERIC(18,4) NOT NULL DEFAULT 0,
    COSTO            NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORCENTAJEIVA    NUMERIC(18,2) NOT NULL DEFAULT 0,
    CODMONEDA        INT           NULL,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODORDENCOMPRA, LINEA)
)
GO

-- Returns to a supplier (DevolucionCompra), of a purchase (CODCOMPRA) or loose; the goods leave
-- the branch's stock. A line's COSTOBRUTO includes its IVA (IVA, the percentage; IMPORTEIVA its
-- amount); EXENTA/GRAVADA the line's amounts. DEVOLUCIONCOMPRASERIE: the SIM cards (TIPO 'S'),
-- handsets (TIPO 'E', by ESN) and TPYs (TIPO 'T') returned, by their stock code and number.
CREATE TABLE DEVOLUCIONCOMPRA (
    CODDEVOLUCION    INT           NOT NULL PRIMARY KEY,
    NUMDEVOLUCION    VARCHAR(20)   NOT NULL,
    NROTIMBRADO      VARCHAR(20)   NULL,
    CODCOMPROBANTE   INT           NOT NULL,
    CODSUCURSAL      INT           NOT NULL,
    CODPROVEEDOR     INT           NOT NULL,
    CODMONEDA        INT           NOT NULL,
    CODCOMPRA        INT           NULL,
    FECHADEVOLUCION  DATETIME      NOT NULL,
    COTIZACION1      NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2      NUMERIC(18,5) NOT NULL DEFAULT 1,
    TOTALEXENTA      NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALGRAVADA     NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALIVA         NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALDESCUENTO   NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORCENTAJEDESCUENTO NUMERIC(18,2) NOT NULL DEFAULT 0,
    TOTALDEVOLUCION  NUMERIC(18,5) NOT NULL DEFAULT 0,
    IPMAQUINA        VARCHAR(50)   NULL,
    CODUSUARIO       INT           NULL,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL
)
GO
CREATE TABLE DEVOLUCIONCOMPRADETALLE (
    CODDEVOLUCION    INT           NOT NULL,
    LINEA            INT           NOT NULL,
    CODPRODUCTO      INT           NOT NULL,
    CODSUCURSAL      INT           NOT NULL,
    CANTIDADDEVUELTA NUMERIC(18,4) NOT NULL DEFAULT 0,
    COSTOBRUTO       NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTONETO        NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOULTIMO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOPROMEDIO    NUMERIC(18,5) NOT NULL DEFAULT 0,
    EXENTA           NUMERIC(18,5) NOT NULL DEFAULT 0,
    GRAVADA          NUMERIC(18,5) NOT NULL DEFAULT 0,
    IVA              NUMERIC(18,2) NOT NULL DEFAULT 0,
    IMPORTEIVA       NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORDESC          NUMERIC(18,2) NOT NULL DEFAULT 0,
    DESCUENTO        NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORCENCOMI       NUMERIC(18,2) NOT NULL DEFAULT 0,
    CODMONEDA        INT           NULL,
    FECHAVCTO        DATETIME      NULL,
    LOTE             VARCHAR(50)   NULL,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODDEVOLUCION, LINEA)
)
GO
CREATE TABLE DEVOLUCIONCOMPRASERIE (
    CODDEVOLUCION    INT           NOT NULL,
    TIPO             CHAR(1)       NOT NULL,
    CODIGO           INT           NOT NULL,
    NUMERO           VARCHAR(30)   NOT NULL,
    CODPRODUCTO      INT           NOT NULL,
    CODSUCURSAL      INT           NOT NULL,
    CODEMPRESA       INT           NOT NULL,
    PRIMARY KEY (CODDEVOLUCION, TIPO, CODIGO)
)
GO
GO
-- ==== end COMPRAS ====

-- ==== COMISIONES ====
-- ---------------------------------------------------------------------------------------------
-- Comisiones y sub agentes. A sub agent is a supplier (PROVEEDOR) with an agent
-- number NUMEROTOL; he invoices his commission as a purchase of family '500' products (COMPRAS
-- with NUMEROTOL). He is paid to his bank account (NROCUENTA at CODBANCO), by mini-load
-- (CELMINI) or by remittance (CELGIRO).
-- ---------------------------------------------------------------------------------------------
ALTER TABLE PROVEEDOR ADD NROCUENTA VARCHAR(30) NULL
GO
ALTER TABLE PROVEEDOR ADD CODBANCO INT NULL
GO

-- The account statement of the agents' commissions imported each month (controlcomisiones):
-- COMIBAN one per sheet (the period of the vouchers it covers), COMIBANDETALLE one line per
-- agent (AGECOD = PROVEEDOR.NUMEROTOL) with the statement's amounts. ESTADO 1 once authorized
-- (ESTADOGIROS/ESTADOMINI too when the agent is paid by remittance/mini-load); CODSECUENCIA the
-- payment that paid it (0 not paid yet), FECHAPAGO/CODTIPOPAGO its day and form. ACTIVO 1 until
-- the sheet is deactivated.
CREATE TABLE COMIBAN (
    CODOPERACION            INT          NOT NULL PRIMARY KEY,
    MES                     INT          NOT NULL,
    ANHO                    INT          NOT NULL,
    FECHACOMPROBANTESDESDE  DATETIME     NULL,
    FECHACOMPROBANTESHASTA  DATETIME     NULL,
    CODUSUARIO              INT          NULL,
    FECGRA                  DATETIME     NULL,
    CODEMPRESA              INT          NOT NULL
)
GO
CREATE TABLE COMIBANDETALLE (
    CODOPERACION   INT           NOT NULL,
    LINEA          INT           NOT NULL,
    CODSECUENCIA   INT           NOT NULL DEFAULT 0,
    ESTADO         INT           NOT NULL DEFAULT 0,
    ESTADOGIROS    INT           NOT NULL DEFAULT 0,
    ESTADOMINI     INT           NOT NULL DEFAULT 0,
    SUPCOD         VARCHAR(20)   NULL,
    SUPERVISOR     VARCHAR(150)  NULL,
    AGECOD         VARCHAR(20)   NOT NULL,
    CEDULA         VARCHAR(20)   NULL,
    INTERB         VARCHAR(30)   NULL,
    TELEFONO       VARCHAR(50)   NULL,
    AGENTE         VARCHAR(150)  NULL,
    NOMBRE         VARCHAR(150)  NULL,
    NOMBRES        VARCHAR(150)  NULL,
    NOMBREB        VARCHAR(150)  NULL,
    FACANT         NUMERIC(18,2) NOT NULL DEFAULT 0,
    DESCANT        NUMERIC(18,2) NOT NULL DEFAULT 0,
    SALDOANT       NUMERIC(18,2) NOT NULL DEFAULT 0,
    COMISION       NUMERIC(18,2) NOT NULL DEFAULT 0,
    FACTURA        NUMERIC(18,2) NOT NULL DEFAULT 0,
    DESCUENTO      NUMERIC(18,2) NOT NULL DEFAULT 0,
    PAGO           NUMERIC(18,2) NOT NULL DEFAULT 0,
    PAGOBAN        NUMERIC(18,2) NOT NULL DEFAULT 0,
    PAGOCHE        NUMERIC(18,2) NOT NULL DEFAULT 0,
    PAGOEFE        NUMERIC(18,2) NOT NULL DEFAULT 0,
    TCASH          NUMERIC(18,2) NOT NULL DEFAULT 0,
    DEPOSITO       NUMERIC(18,2) NOT NULL DEFAULT 0,
    RETENCION      NUMERIC(18,2) NOT NULL DEFAULT 0,
    APAGAR         NUMERIC(18,2) NOT NULL DEFAULT 0,
    ARECUPERAR     NUMERIC(18,2) NOT NULL DEFAULT 0,
    NOPAG          NUMERIC(18,2) NOT NULL DEFAULT 0,
    ANHO           INT           NOT NULL,
    MES            INT           NOT NULL,
    ACTIVO         INT           NOT NULL DEFAULT 1,
    NROREMISION    VARCHAR(30)   NULL,
    FECHAPAGO      DATETIME      NULL,
    CODTIPOPAGO    INT           NULL,
    CODUSUARIO     INT           NULL,
    FECGRA         DATETIME      NULL,
    CODEMPRESA     INT           NOT NULL,
    PRIMARY KEY (CODOPERACION, LINEA)
)
GO

-- The advances' payment (GenerarAdelantoSubAgente): the number of the payment that paid a line
-- (0 not paid yet; taken from the range of seller 520 for voucher ANCO) and its day.
ALTER TABLE ADELANTOSDETALLE ADD SECUENCIAPAGO INT NOT NULL DEFAULT 0
GO
ALTER TABLE ADELANTOSDETALLE ADD FECHAPAGO DATETIME NULL
GO

-- Sales returns (the commissions discount what a seller's customers returned in the period).
CREATE TABLE DEVOLUCION (
    CODDEVOLUCION    INT           NOT NULL PRIMARY KEY,
    NUMDEVOLUCION    VARCHAR(20)   NOT NULL,
    CODCOMPROBANTE   INT           NOT NULL,
    CODSUCURSAL      INT           NOT NULL,
    CODCLIENTE       INT           NOT NULL,
    CODVENDEDOR      INT           NULL,
    CODVENTA         INT           NULL,
    CODMONEDA        INT           NOT NULL,
    FECHADEVOLUCION  DATETIME      NOT NULL,
    COTIZACION1      NUMERIC(18,5) NOT NULL DEFAULT 1,
    TOTALEXENTA      NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALGRAVADA     NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALIVA         NUMERIC(18,5) NOT NULL DEFAULT 0,
    TOTALDEVOLUCION  NUMERIC(18,5) NOT NULL DEFAULT 0,
    ESTADO           INT           NOT NULL DEFAULT 0,
    CODUSUARIO       INT           NULL,
    FECGRA           DATETIME      NULL,
    CODEMPRESA       INT           NOT NULL
)
GO
CREATE TABLE DEVOLUCIONDETALLE (
    CODDEVOLUCION       INT           NOT NULL,
    LINEA               INT           NOT NULL,
    CODPRODUCTO         INT           NOT NULL,
    CODSUCURSAL         INT           NULL,
    CANTIDADDEVOLUCION  NUMERIC(18,4) NOT NULL DEFAULT 0,
    PRECIOVENTANETO     NUMERIC(18,5) NOT NULL DEFAULT 0,
    PORCENCOMI          NUMERIC(18,2) NOT NULL DEFAULT 0,
    EXENTA              NUMERIC(18,5) NOT NULL DEFAULT 0,
    GRAVADA             NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTEIVA          NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA          INT           NOT NULL,
    PRIMARY KEY (CODDEVOLUCION, LINEA)
)
GO

-- The payment forms the commission screens name by code (debit 10, deferred cheque 16,
-- remittance 24, mini-load 38) and the Sudameris bank debit (DBSU) that pays to accounts.
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT 10, 'DEB', 'DEBITO BANCARIO', 1, 1, GETDATE(), 1 WHERE NOT EXISTS (SELECT 1 FROM TIPOPAGO WHERE CODTIPOPAGO = 10)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT 16, 'CHD', 'CHEQUE DIFERIDO', 1, 1, GETDATE(), 1 WHERE NOT EXISTS (SELECT 1 FROM TIPOPAGO WHERE CODTIPOPAGO = 16)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT 24, 'GIR', 'GIROS', 1, 1, GETDATE(), 1 WHERE NOT EXISTS (SELECT 1 FROM TIPOPAGO WHERE CODTIPOPAGO = 24)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT 38, 'MIN', 'MINICARGA', 1, 1, GETDATE(), 1 WHERE NOT EXISTS (SELECT 1 FROM TIPOPAGO WHERE CODTIPOPAGO = 38)
GO
INSERT INTO TIPOPAGO (CODTIPOPAGO, NUMTIPOPAGO, DESTIPOPAGO, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT 39, 'DBSU', 'DEBITO SUDAMERIS', 1, 1, GETDATE(), 1 WHERE NOT EXISTS (SELECT 1 FROM TIPOPAGO WHERE CODTIPOPAGO = 39)
GO
GO
-- ==== end COMISIONES ====

-- ==== COBROS ====
-- Customer receipts (CobroCliente, CobroAutomaticoCliente): header, invoices applied, payment forms.
CREATE TABLE COBRANZAS (
    CODCOBRANZA        INT           NOT NULL PRIMARY KEY,
    CODSUCURSAL        INT           NOT NULL,
    CODCOMPROBANTE     INT           NOT NULL,
    NUMCOMPROBANTE     VARCHAR(20)   NOT NULL,
    TIPCOBRO           VARCHAR(2)    NOT NULL,
    FECHACOBRO         DATETIME      NOT NULL,
    FECHAPROCESO       DATETIME      NULL,
    MONEDARECIBO       INT           NOT NULL,
    COTIZACION1MR      NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2MR      NUMERIC(18,5) NOT NULL DEFAULT 1,
    TOTALDESCUENTO     NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTERECIBONETO  NUMERIC(18,5) NOT NULL DEFAULT 0,
    SALDOMONEDARECIBO  NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODCLIENTE         INT           NOT NULL,
    CODCOBRADOR        INT           NULL,
    CODUSUARIO         INT           NULL,
    FECGRA             DATETIME      NULL,
    CODEMPRESA         INT           NOT NULL
)
GO
CREATE TABLE COBRANZASFACTURA (
    CODCOBRANZA        INT           NOT NULL,
    LINEA              INT           NOT NULL,
    CODVENTA           INT           NOT NULL,
    NUMEROCUOTA        INT           NOT NULL,
    CODMONEDADEBITO    INT           NOT NULL,
    COTIZACION1DEBITO  NUMERIC(18,5) NOT NULL DEFAULT 1,
    IMPORTEDEBITO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTERECIBO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODCOBRANZA, LINEA)
)
GO
CREATE TABLE COBRANZASFORMACOBRO (
    CODCOBRANZA        INT           NOT NULL,
    LINEA              INT           NOT NULL,
    CODFORCOBRO        INT           NOT NULL,
    CODMONEDA          INT           NOT NULL,
    COTIZACION1        NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2        NUMERIC(18,5) NOT NULL DEFAULT 1,
    IMPORTECOBRO       NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTERECIBO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    NUMEROCHEQUE       VARCHAR(30)   NULL,
    CODBANCO           INT           NULL,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODCOBRANZA, LINEA)
)
GO
-- Promissory notes (pagarés) a customer signed, collected in CobroCliente as an invoice is:
-- NUMPAGARE is the number typed with its voucher type (CODCOMPROBANTE), COTIZACION1 its rate;
-- each instalment keeps in SALDO what is still owed. No screen creates them.
CREATE TABLE PAGARE (
    CODPAGARE          INT           NOT NULL PRIMARY KEY,
    NUMPAGARE          VARCHAR(20)   NOT NULL,
    CODCOMPROBANTE     INT           NOT NULL,
    CODCLIENTE         INT           NOT NULL,
    CODMONEDA          INT           NOT NULL,
    COTIZACION1        NUMERIC(18,5) NOT NULL DEFAULT 1,
    CODUSUARIO         INT           NULL,
    FECGRA             DATETIME      NULL,
    CODEMPRESA         INT           NOT NULL
)
GO
CREATE TABLE PAGARECUOTAS (
    CODPAGARE          INT           NOT NULL,
    NUMEROCUOTA        INT           NOT NULL,
    IMPORTECUOTA       NUMERIC(18,5) NOT NULL DEFAULT 0,
    SALDO              NUMERIC(18,5) NOT NULL DEFAULT 0,
    FECHAVCTO          DATETIME      NOT NULL,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODPAGARE, NUMEROCUOTA)
)
GO
-- The note instalments a receipt paid (IMPORTEPAGARE in the note's currency), as COBRANZASFACTURA.
CREATE TABLE COBRANZASPAGARE (
    CODCOBRANZA        INT           NOT NULL,
    LINEA              INT           NOT NULL,
    CODPAGARE          INT           NOT NULL,
    NUMEROCUOTA        INT           NOT NULL,
    CODMONEDADEBITO    INT           NOT NULL,
    COTIZACION1DEBITO  NUMERIC(18,5) NOT NULL DEFAULT 1,
    IMPORTEPAGARE      NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTERECIBO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODCOBRANZA, LINEA)
)
GO
-- ==== end COBROS ====

-- ==== PAGOS ====
-- Supplier payments (Paganzas, PagoAutomaticoProveedor): instalments owed per purchase, the
-- payment header, the instalments it paid and how it was paid.
CREATE TABLE FACTURAPAGAR (
    CODCOMPRA          INT           NOT NULL,
    NUMEROCUOTA        INT           NOT NULL,
    CODPROVEEDOR       INT           NOT NULL,
    CODMONEDA          INT           NOT NULL,
    IMPORTECUOTA       NUMERIC(18,5) NOT NULL DEFAULT 0,
    SALDOCUOTA         NUMERIC(18,5) NOT NULL DEFAULT 0,
    FECHAVENCIMIENTO   DATETIME      NOT NULL,
    CODDEBITO          INT           NULL,
    ESTADO             INT           NOT NULL DEFAULT 0,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODCOMPRA, NUMEROCUOTA)
)
GO
CREATE TABLE PAGANZAS (
    CODPAGANZAS        INT           NOT NULL PRIMARY KEY,
    CODSUCURSAL        INT           NOT NULL,
    CODCOMPROBANTE     INT           NOT NULL,
    NUMCOMPROBANTE     VARCHAR(20)   NOT NULL,
    TIPPAGO            VARCHAR(2)    NOT NULL,
    FECHAPAGO          DATETIME      NOT NULL,
    MONEDARECIBO       INT           NOT NULL,
    COTIZACION1MR      NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2MR      NUMERIC(18,5) NOT NULL DEFAULT 1,
    TOTALDESCUENTO     NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTERECIBONETO  NUMERIC(18,5) NOT NULL DEFAULT 0,
    SALDOMONEDARECIBO  NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODPROVEEDOR       INT           NOT NULL,
    CODUSUARIO         INT           NULL,
    FECGRA             DATETIME      NULL,
    CODEMPRESA         INT           NOT NULL
)
GO
CREATE TABLE PAGANZASFACTURA (
    CODPAGANZAS        INT           NOT NULL,
    LINEA              INT           NOT NULL,
    CODCOMPRA          INT           NOT NULL,
    NUMEROCUOTA        INT           NOT NULL,
    CODMONEDADEBITO    INT           NOT NULL,
    COTIZACION1DEBITO  NUMERIC(18,5) NOT NULL DEFAULT 1,
    IMPORTEDEBITO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTERECIBO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODPAGANZAS, LINEA)
)
GO
CREATE TABLE PAGANZASFORMAPAGO (
    CODPAGANZAS        INT           NOT NULL,
    LINEA              INT           NOT NULL,
    CODTIPOPAGO        INT           NOT NULL,
    CODMONEDA          INT           NOT NULL,
    COTIZACION1        NUMERIC(18,5) NOT NULL DEFAULT 1,
    COTIZACION2        NUMERIC(18,5) NOT NULL DEFAULT 1,
    IMPORTE            NUMERIC(18,5) NOT NULL DEFAULT 0,
    IMPORTERECIBO      NUMERIC(18,5) NOT NULL DEFAULT 0,
    NUMEROCHEQUE       VARCHAR(30)   NULL,
    CODBANCO           INT           NULL,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODPAGANZAS, LINEA)
)
GO
-- Credit notes applied to a payment: a payment that has one is not deleted.
CREATE TABLE PAGONOTACREDITO (
    CODPAGANZAS        INT           NOT NULL,
    CODCOMPRA          INT           NOT NULL,
    IMPORTE            NUMERIC(18,5) NOT NULL DEFAULT 0,
    CODEMPRESA         INT           NOT NULL,
    PRIMARY KEY (CODPAGANZAS, CODCOMPRA)
)
GO
-- Payment orders (ORDENPAGO, entered outside the program): the order NROORDEN pays purchase
-- CODCOMPRA of supplier CODPROVEEDOR (DigCompra_Ultimo finds a purchase by it), with the cheques
-- (DEBITOS: NUMBOLETA at CODBANCO to NOMBREBENE, due FECHAVENCIMIENTO, ANULADO 1 once voided) it
-- issued (ORDENPAGOCHEQUE). A cheque already handed over is in CHEQUEEMITIDO or, tied to a
-- purchase, in COMPRASCHEQUESEMITIDOS.
CREATE TABLE ORDENPAGO (
    NROORDEN        NUMERIC(18,0) NOT NULL,
    CODPROVEEDOR    INT           NOT NULL,
    CODCOMPRA       INT           NULL,
    CODEMPRESA      INT           NOT NULL
)
GO
CREATE TABLE DEBITOS (
    CODDEBITO        INT           NOT NULL PRIMARY KEY,
    CODBANCO         INT           NOT NULL,
    NUMBOLETA        VARCHAR(30)   NOT NULL,
    NOMBREBENE       VARCHAR(100)  NULL,
    FECHAVENCIMIENTO DATETIME      NULL,
    ANULADO          INT           NOT NULL DEFAULT 0,
    CODEMPRESA       INT           NOT NULL
)
GO
CREATE TABLE ORDENPAGOCHEQUE (
    NROORDEN        NUMERIC(18,0) NOT NULL,
    CODDEBITO       INT           NOT NULL,
    CODEMPRESA      INT           NOT NULL
)
GO
CREATE TABLE CHEQUEEMITIDO (
    NUMEROCHEQUE    VARCHAR(30)   NOT NULL,
    CODBANCO        INT           NOT NULL,
    CODEMPRESA      INT           NOT NULL
)
GO
CREATE TABLE COMPRASCHEQUESEMITIDOS (
    CODCOMPRA       INT           NOT NULL,
    CODDEBITO       INT           NOT NULL
)
GO
GO
-- ==== end PAGOS ====

-- ==== TRANSFERENCIAS ====
-- Transfer lines (Transferencias): CANTIDADTRANFERENCIA units of a product moved from the
-- header's CODSUCURSAL to SUCURSALDESTINO, at the origin's costs.
CREATE TABLE TRANSFERENCIASDETALLE (
    CODTRANSFERENCIA      INT           NOT NULL,
    LINEA                 INT           NOT NULL,
    CODPRODUCTO           INT           NOT NULL,
    CANTIDADTRANFERENCIA  NUMERIC(18,4) NOT NULL DEFAULT 0,
    COSTOULTIMO           NUMERIC(18,5) NOT NULL DEFAULT 0,
    COSTOPROMEDIO         NUMERIC(18,5) NOT NULL DEFAULT 0,
    VENCIMIENTO           VARCHAR(10)   NULL,
    LOTE                  VARCHAR(30)   NULL,
    PRIMARY KEY (CODTRANSFERENCIA, LINEA)
)
GO
-- The screens name the transfer header TRANFERENCIA too.
CREATE VIEW TRANFERENCIA AS SELECT * FROM TRANSFERENCIAS
GO
GO
-- ==== end TRANSFERENCIAS ====

-- ==== PEDIDOS ====
-- Orders (Pedidos) and their lines; collection sheets (PlanillaAcopio) gather orders.
CREATE TABLE PEDIDO (
    CODPEDIDO        INT            NOT NULL PRIMARY KEY,
    NUMPEDIDO        VARCHAR(30)    NULL,
    CODCOMPROBANTE   INT            NULL,
    CODSUCURSAL      INT            NULL,
    CODCLIENTE       INT            NULL,
    CODMONEDA        INT            NULL,
    CODVENDEDOR      INT            NULL,
    CODCONDICIONPAGO INT            NULL,
    CODLISTA         INT            NULL,
    FECHAPEDIDO      DATETIME       NULL,
    COTIZACION1      DECIMAL(18,4)  NULL,
    COTIZACION2      DECIMAL(18,4)  NULL,
    TOTALEXENTA      DECIMAL(18,4)  NULL,
    TOTALGRAVADA     DECIMAL(18,4)  NULL,
    TOTALIVA         DECIMAL(18,4)  NULL,
    TOTALDESCUENTO   DECIMAL(18,4)  NULL,
    TIPOPEDIDO       VARCHAR(20)    NULL,
    TIPOPRECIO       INT            NULL,
    MODALIDADPAGO    INT            NULL,
    DIRENVIO         VARCHAR(200)   NULL,
    ESTADO           INT            NULL,
    IPMAQUINA        VARCHAR(50)    NULL,
    CODUSUARIO       INT            NULL,
    FECGRA           DATETIME       NULL,
    CODEMPRESA       INT            NULL
)
GO
CREATE TABLE PEDIDODETALLE (
    CODPEDIDO            INT            NOT NULL,
    LINEANUMERO          INT            NOT NULL,
    CODPRODUCTO          INT            NULL,
    CANTIDADPEDIDO       DECIMAL(18,4)  NULL,
    CANTIDADENTREGADA    DECIMAL(18,4)  NULL,
    PRECIOVENTABRUTO     DECIMAL(18,4)  NULL,
    PRECIOVENTANETO      DECIMAL(18,4)  NULL,
    PRECIOVENTALISTA     DECIMAL(18,4)  NULL,
    EXENTA               DECIMAL(18,4)  NULL,
    GRAVADA              DECIMAL(18,4)  NULL,
    IVA                  DECIMAL(18,4)  NULL,
    PORIVA               DECIMAL(18,4)  NULL,
    PORDESC              DECIMAL(18,4)  NULL,
    DESCUENTO            DECIMAL(18,4)  NULL,
    COSTOPROMEDIO        DECIMAL(18,4)  NULL,
    ULTIMOCOSTO          DECIMAL(18,4)  NULL,
    PORCENCOMI           DECIMAL(18,4)  NULL,
    CODLISTA             INT            NULL,
    CODPRODUCTOPROMOCION VARCHAR(30)    NULL
)
GO
CREATE TABLE ACOPIODETALLE (
    CODACOPIO    INT            NOT NULL,
    CODPEDIDO    INT            NULL,
    CODPRODUCTO  INT            NULL,
    CANTIDAD     DECIMAL(18,4)  NULL
)
GO
CREATE TABLE ACOPIO (
    CODACOPIO       INT           NOT NULL PRIMARY KEY,
    NUMACOPIO       VARCHAR(30)   NULL,
    CODCOMPROBANTE  INT           NULL,
    CODSUCURSAL     INT           NULL,
    CODVENDEDOR     INT           NULL,
    CODCHOFER       INT           NULL,
    FECHAACOPIO     DATETIME      NULL,
    ESTADO          INT           NULL,
    IPMAQUINA       VARCHAR(50)   NULL,
    CODUSUARIO      INT           NULL,
    FECGRA          DATETIME      NULL,
    CODEMPRESA      INT           NULL
)
GO
CREATE TABLE PEDIDONOCUBIERTO (
    CODACOPIO           INT            NOT NULL,
    CODPEDIDO           INT            NULL,
    CODPRODUCTO         INT            NULL,
    CANTIDADSOLICITADA  DECIMAL(18,4)  NULL,
    CANTIDADSISTEMA     DECIMAL(18,4)  NULL,
    CANTIDADATENDIDA    DECIMAL(18,4)  NULL,
    CANTIDADPENDIENTE   DECIMAL(18,4)  NULL,
    FECHA               DATETIME       NULL,
    ESTADO              VARCHAR(10)    NULL,
    OBSERVACION         VARCHAR(200)   NULL
)
GO
-- A seller's commission percentage, the ceiling of an order line's commission (Pedidos).
ALTER TABLE VENDEDOR ADD PORCENCOMI NUMERIC(18,2) NOT NULL DEFAULT 0
GO
-- Payment conditions of orders and customers (CODCONDICIONPAGO); PORCENTAJE their surcharge.
CREATE TABLE CONDICIONPAGO (
    CODCONDICION    INT           NOT NULL PRIMARY KEY,
    NUMCONDICION    VARCHAR(10)   NOT NULL,
    DESCONDICION    VARCHAR(100)  NOT NULL,
    PORCENTAJE      NUMERIC(18,2) NULL,
    CODEMPRESA      INT           NOT NULL
)
GO
GO
-- ==== end PEDIDOS ====

-- ==== DEVOLUCIONES ====
-- Sales returns (Devolucion, AnularDevolucionVenta): the second rate and the stamp (timbrado) of
-- the credit note; ESTADO 1 once voided.
ALTER TABLE DEVOLUCION ADD COTIZACION2 NUMERIC(18,5) NOT NULL DEFAULT 1
GO
ALTER TABLE DEVOLUCION ADD TIMBRADO VARCHAR(20) NULL
GO
ALTER TABLE DEVOLUCION ADD TOTALDESCUENTO NUMERIC(18,5) NOT NULL DEFAULT 0
GO
-- The returned line's prices, costs, rates and currency, as Devolucion saves and reloads them.
ALTER TABLE DEVOLUCIONDETALLE ADD PRECIOVENTABRUTO NUMERIC(18,5) NOT NULL DEFAULT 0
GO
ALTER TABLE DEVOLUCIONDETALLE ADD PRECIOVENTALISTA NUMERIC(18,5) NOT NULL DEFAULT 0
GO
ALTER TABLE DEVOLUCIONDETALLE ADD COSTOPROMEDIO NUMERIC(18,5) NOT NULL DEFAULT 0
GO
ALTER TABLE DEVOLUCIONDETALLE ADD COSTOULTIMO NUMERIC(18,5) NOT NULL DEFAULT 0
GO
ALTER TABLE DEVOLUCIONDETALLE ADD PORIVA NUMERIC(18,2) NOT NULL DEFAULT 0
GO
ALTER TABLE DEVOLUCIONDETALLE ADD PORDESC NUMERIC(18,2) NOT NULL DEFAULT 0
GO
ALTER TABLE DEVOLUCIONDETALLE ADD DESCUENTO NUMERIC(18,5) NOT NULL DEFAULT 0
GO
ALTER TABLE DEVOLUCIONDETALLE ADD CODMONEDA INT NULL
GO
-- The serials a return takes back: TIPO 'E' ESN (equipment), 'S' SIM cards, 'T' prepaid cards (TPY).
CREATE TABLE DEVOLUCIONSERIE (
    CODDEVOLUCION  INT           NOT NULL,
    TIPO           CHAR(1)       NOT NULL,
    LINEA          INT           NOT NULL,
    CODIGO         VARCHAR(50)   NULL,
    CODPRODUCTO    INT           NOT NULL,
    NUMERO         VARCHAR(50)   NULL,
    CANTIDAD       NUMERIC(18,4) NOT NULL DEFAULT 1,
    NUMTELEFONO    VARCHAR(50)   NULL,
    CODEMPRESA     INT           NOT NULL,
    PRIMARY KEY (CODDEVOLUCION, TIPO, LINEA)
)
GO
GO
-- ==== end DEVOLUCIONES ====
