-- Notes written on the documents of a book (framework xEBN180021, opened from 003 xRALVONEX).
CREATE TABLE eBookNotas (
    IdNota INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Libro NVARCHAR(100) NOT NULL,
    Num_Doc INT NOT NULL,
    Fecha DATETIME NOT NULL,
    Usuario NVARCHAR(50) NOT NULL,
    Nota NVARCHAR(2000) NOT NULL
)
GO
