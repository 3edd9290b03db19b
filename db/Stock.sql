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

INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, DIRECCION, TELEFONO, ESTADO2, ESTADO3, CODUSUARIO, FECGRA, CODEMPRESA)
VALUES (1, '1', 'CASA CENTRAL', 'ASUNCION', '(021) 000 000', 1, 0, 1, GETDATE(), 1)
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
