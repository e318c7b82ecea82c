-- Renewal questionnaire of the fixed invoices (003 xRALVONEX, core CLS_PreguntasRenovacionDAL): the questions of each
-- fixed invoice (NumDocto), the answer chosen (PreguntaRespuestaId) and the answers offered.
CREATE TABLE PreguntasRenovacion (
    PreguntaRenovacionId INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    NumDocto INT NOT NULL,
    FolioTicket NVARCHAR(50) NOT NULL,
    FolioPregunta NVARCHAR(50) NOT NULL,
    Pregunta NVARCHAR(500) NOT NULL,
    PreguntaRespuestaId INT NULL
)
GO
CREATE TABLE PreguntasRenovacionRespuestas (
    RespuestaId INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PreguntaRenovacionId INT NOT NULL,
    PreguntaRespuestaId INT NOT NULL,
    Titulo NVARCHAR(200) NOT NULL,
    LinkUrl NVARCHAR(500) NULL
)
GO
