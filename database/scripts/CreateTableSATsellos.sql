-- My.Resources.CreateTableSATsellos (018 CLS_Cancelacion_CHK.GetDefaultBookStruct): the table of the SAT's seal
-- certificates, created the first time; the script runs on every call, so it leaves an existing table alone.
IF NOT EXISTS (SELECT name FROM sysobjects WHERE name = 'SATsellos')
    CREATE TABLE SATsellos (
        Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
        NoCertificado NVARCHAR(20) NOT NULL,
        Certificado NVARCHAR(MAX) NULL,
        VigenciaInicio DATETIME NULL,
        VigenciaFin DATETIME NULL,
        FHA_ALTA DATETIME NOT NULL DEFAULT (GETDATE())
    )
