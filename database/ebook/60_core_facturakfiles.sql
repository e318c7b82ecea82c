-- The queue of the file interface (016 CLS_InterfaseDAO, CLS_InterfaseBAL.ProcessFacturas): one row per invoice file to
-- import, with its header and detail files, and what became of it (operation, comprobante, folio, error).
CREATE TABLE FacturakFiles (
    ID INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    fileName NVARCHAR(260) NOT NULL,
    fileNameEnc NVARCHAR(500) NULL,
    fileNameDet NVARCHAR(500) NULL,
    isProcessed BIT NULL DEFAULT (0),
    error BIT NULL DEFAULT (0),
    ID_Operation INT NULL,
    ID_Comprobante INT NULL,
    FolioSerie NVARCHAR(25) NULL,
    FolioNumber INT NULL,
    Fecha DATETIME NULL
)
