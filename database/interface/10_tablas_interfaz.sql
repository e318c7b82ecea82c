-- Staging tables of the ERP interfaces that the suite writes and reads in the interface database.
-- Invoices brought from SAP B1 and Tactica (016 CLS_SAPB1DAO, CLS_TacticaDAO): "INSERT ...; SELECT @@identity as Id;".
CREATE TABLE FacturaEncabezado (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TipoDocumento NVARCHAR(5) NOT NULL, NoFacturaFolio INT NULL, Serie NVARCHAR(25) NULL, ClaveSucursal NVARCHAR(20) NULL, Fecha DATETIME NULL,
    FormaDePago NVARCHAR(100) NULL, CondicionesDePago NVARCHAR(100) NULL, MetodoDePago NVARCHAR(100) NULL, MotivoDeDescuento NVARCHAR(100) NULL,
    Moneda NVARCHAR(10) NULL, TipoDeCambio FLOAT NULL, NoDeControl NVARCHAR(50) NULL, NoDeOrden NVARCHAR(50) NULL, NoDeRemision NVARCHAR(50) NULL,
    ReceptorClave NVARCHAR(50) NULL, ReceptorRFC NVARCHAR(13) NULL, ReceptorNombreComercial NVARCHAR(250) NULL, ReceptorRazonSocial NVARCHAR(250) NULL,
    ReceptorCalle NVARCHAR(150) NULL, ReceptorNoExterior NVARCHAR(50) NULL, ReceptorNoInterior NVARCHAR(50) NULL, ReceptorReferencia NVARCHAR(150) NULL,
    ReceptorColonia NVARCHAR(100) NULL, ReceptorLocalidad NVARCHAR(100) NULL, ReceptorMunicipio NVARCHAR(100) NULL, ReceptorEstado NVARCHAR(100) NULL,
    ReceptorPais NVARCHAR(100) NULL, ReceptorCodigoPostal NVARCHAR(10) NULL, ReceptorEmail NVARCHAR(250) NULL, ReceptorEntregarANombre NVARCHAR(250) NULL,
    ReceptorEntregarARazonSocial NVARCHAR(250) NULL, ReceptorEntregarADireccion NVARCHAR(250) NULL, ReceptorEntregarAEstado NVARCHAR(100) NULL,
    Subtotal FLOAT NULL, DescuentoPorcentaje FLOAT NULL, DescuentoImporte FLOAT NULL, IvaRetenido FLOAT NULL, IsrRetenido FLOAT NULL,
    IvaPorcentaje FLOAT NULL, IvaImporte FLOAT NULL, TotalFactura FLOAT NULL, Estatus NVARCHAR(20) NULL,
    Observaciones1 NVARCHAR(500) NULL, Observaciones2 NVARCHAR(500) NULL, Observaciones3 NVARCHAR(500) NULL, Observaciones4 NVARCHAR(500) NULL, Observaciones5 NVARCHAR(500) NULL,
    ExtraNumerico1 FLOAT NULL, ExtraNumerico2 FLOAT NULL, ExtraNumerico3 FLOAT NULL, ExtraNumerico4 FLOAT NULL, ExtraNumerico5 FLOAT NULL,
    EsEditable BIT NULL DEFAULT (0), FacturakProcesado BIT NULL DEFAULT (0), FacturakFolio NVARCHAR(50) NULL, FacturakSerie NVARCHAR(25) NULL,
    FacturakSerieFolio NVARCHAR(75) NULL, FacturakXml NVARCHAR(MAX) NULL, ERPProcesado BIT NULL DEFAULT (0)
)
GO
CREATE TABLE FacturaDetalle (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IDEncabezado INT NOT NULL, NoPartida INT NULL, Cantidad FLOAT NULL, Unidad NVARCHAR(50) NULL, NoIdentificacion NVARCHAR(100) NULL,
    Codigo NVARCHAR(100) NULL, Descripcion NVARCHAR(1000) NULL, ValorUnitario FLOAT NULL, DescuentoPorcentaje FLOAT NULL, DescuentoImporte FLOAT NULL,
    IvaPorcentaje FLOAT NULL, IvaImporte FLOAT NULL, Importe FLOAT NULL, Observacion NVARCHAR(500) NULL
)
GO
-- Electronic accounting staging of MS Dynamics GP (010 CLS_InterfazMsDynamicsGPDAO): rows are inserted by position.
CREATE TABLE IBC_CE_CLIENTES_TEMP (
    Reservado1 NVARCHAR(50) NULL, Reservado2 NVARCHAR(50) NULL, FolioNumber NVARCHAR(50) NULL, FolioSeries NVARCHAR(25) NULL, SerieFolio NVARCHAR(75) NULL,
    FechaTimbrado DATETIME NULL, UUID NVARCHAR(50) NULL, EmisorRFC NVARCHAR(13) NULL, EmisorNombre NVARCHAR(250) NULL, ReceptorRFC NVARCHAR(13) NULL,
    ReceptorNombre NVARCHAR(250) NULL, Total FLOAT NULL, Moneda NVARCHAR(10) NULL, MetodoPago NVARCHAR(50) NULL, FormaPago NVARCHAR(50) NULL, FechaRegistro DATETIME NULL
)
GO
CREATE TABLE IBC_CE_PROVEEDORES_TEMP (
    Reservado1 NVARCHAR(50) NULL, Reservado2 NVARCHAR(50) NULL, FolioNumber NVARCHAR(50) NULL, FolioSeries NVARCHAR(25) NULL, SerieFolio NVARCHAR(75) NULL,
    FechaTimbrado DATETIME NULL, UUID NVARCHAR(50) NULL, EmisorRFC NVARCHAR(13) NULL, EmisorNombre NVARCHAR(250) NULL, ReceptorRFC NVARCHAR(13) NULL,
    ReceptorNombre NVARCHAR(250) NULL, Total FLOAT NULL, Moneda NVARCHAR(10) NULL, MetodoPago NVARCHAR(50) NULL, FormaPago NVARCHAR(50) NULL,
    Reservado3 NVARCHAR(50) NULL, Reservado4 NVARCHAR(50) NULL, FechaRegistro DATETIME NULL
)
GO
-- Groups of the payroll system (012 CLS_ExportarEspirit_DAL: "SELECT * FROM dbCAT_GRUPOS WHERE (CLAVE = 'XML001')").
CREATE TABLE dbCAT_GRUPOS (
    CLAVE NVARCHAR(20) NOT NULL PRIMARY KEY,
    DESCRIPCION NVARCHAR(150) NULL
)
