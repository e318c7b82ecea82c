-- Tables of the eBook database that the suite reads and that neither it nor the eBook framework creates.
-- Payroll advances (003 xFEC500610): branches, the documents and their returns, listed through vFec_ReciboNomina.
CREATE TABLE Fec_Sucursal (
    IdSucursal INT NOT NULL PRIMARY KEY,
    Nombre NVARCHAR(100) NOT NULL
)
GO
CREATE TABLE Doc_Enc (
    NumDocto INT NOT NULL PRIMARY KEY,
    IdSucursal INT NOT NULL,
    IdCliente INT NOT NULL,
    Fecha DATETIME NOT NULL,
    FechaVto DATETIME NULL,
    Descripcion NVARCHAR(250) NULL,
    Recibe NVARCHAR(150) NULL,
    TasaIva DECIMAL(9,2) NOT NULL DEFAULT (16)
)
GO
CREATE TABLE Doc_Det (
    NumDocto INT NOT NULL,
    Partida INT NOT NULL,
    Concepto NVARCHAR(250) NULL,
    ImporteDev DECIMAL(18,2) NOT NULL DEFAULT (0),
    PRIMARY KEY (NumDocto, Partida)
)
GO
CREATE VIEW vFec_ReciboNomina AS
    SELECT NumDocto, IdSucursal, IdCliente, Fecha, FechaVto, Descripcion, Recibe, TasaIva FROM Doc_Enc
GO
-- Series offered to each user (003 FC210010): "SELECT Id, Descripcion FROM viewSeries WHERE IdSerie IN (SELECT IdSerie FROM tblUserSeries ...)".
CREATE TABLE tblSeries (
    IdSerie INT NOT NULL PRIMARY KEY,
    Serie NVARCHAR(10) NOT NULL,
    Descripcion NVARCHAR(100) NOT NULL
)
GO
CREATE VIEW viewSeries AS
    SELECT IdSerie AS Id, IdSerie, Serie, Descripcion FROM tblSeries
GO
CREATE TABLE tblUserSeries (
    IdSerie INT NOT NULL,
    Usuario NVARCHAR(50) NOT NULL,
    PRIMARY KEY (IdSerie, Usuario)
)
GO
-- Tables sent to the archive (003 CLS_Interface2Guardata): the top-level ones, by Orden.
CREATE TABLE facturakTablas (
    TablaNombre NVARCHAR(100) NOT NULL PRIMARY KEY,
    TablaPadre NVARCHAR(100) NOT NULL DEFAULT (''),
    Orden NVARCHAR(10) NOT NULL
)
GO
-- Documents applied by a credit note (003 xFEC500213.4).
CREATE TABLE TMP_doctosaplicados (
    Documento NVARCHAR(100) NOT NULL,
    Folio INT NOT NULL
)
GO
-- Employees exported to the payroll system (016 CLS_ComprobanteDAO.7, 012 CLS_ExportarEspirit_DAL).
CREATE TABLE eEmployee (
    NUM_DOC INT NOT NULL PRIMARY KEY,
    NumEmpleado NVARCHAR(20) NOT NULL,
    Nombre NVARCHAR(150) NULL,
    Rfc NVARCHAR(13) NULL,
    Curp NVARCHAR(18) NULL,
    NumSeguridadSocial NVARCHAR(15) NULL,
    RazonSocial NVARCHAR(150) NULL,
    RFCEmpresa NVARCHAR(13) NULL,
    RegistroPatronal NVARCHAR(20) NULL,
    Departamento NVARCHAR(100) NULL,
    Puesto NVARCHAR(100) NULL,
    Sindicalizado NVARCHAR(2) NULL,
    TipoContrato NVARCHAR(2) NULL,
    FechaInicioRelLaboral DATETIME NULL,
    PeriodicidadPago NVARCHAR(2) NULL,
    SalarioBaseCotApor FLOAT NULL,
    SalarioDiarioIntegrado FLOAT NULL,
    CuentaBancaria NVARCHAR(20) NULL,
    CLAVE_EMPRESA NVARCHAR(20) NULL,
    CLAVE_SUCURSAL NVARCHAR(20) NULL,
    CLAVE_DEPARTAMENTO NVARCHAR(20) NULL,
    CLAVE_PUESTO NVARCHAR(20) NULL,
    CLAVE_CENTROC NVARCHAR(20) NULL,
    EstatusMigracionEspirit BIT NULL DEFAULT (0)
)
GO
-- Warehouse documents already made from an invoice (016 CLS_AlmacenDAO.IsFacturaProcesada counts them by a filter).
CREATE TABLE INV_DocumentoGeneralENC (
    NUM_DOC INT NOT NULL PRIMARY KEY,
    FolioSeries NVARCHAR(50) NULL,
    FolioNumber NVARCHAR(50) NULL,
    UUID NVARCHAR(50) NULL,
    FHA_ALTA DATETIME NULL
)
