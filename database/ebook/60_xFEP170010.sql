-- Issued comprobantes waiting to be disconnected into their month's book (003 xFEP170010): SecuenciaId holds the XML of
-- their payments (Pagos10Pago and DoctoRelacionado elements, joined by IdPago).
CREATE TABLE ComprobantesEmitidosOperacion (
    IdOperacion INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Anio INT NOT NULL,
    Mes INT NOT NULL,
    SecuenciaId NVARCHAR(MAX) NOT NULL,
    SecuencialDelEmisor NVARCHAR(20) NOT NULL,
    IdDocumento NVARCHAR(20) NOT NULL,
    TipoDeComprobante NVARCHAR(20) NOT NULL
)
GO
