-- Users of the suite, read by the framework's sign-in (LORVAVEX.PROCNASA.Funciones.login_).
-- Permisos: one character a permission number (position 0, 1, 2 ...), '1' where it is granted.
CREATE TABLE dbUSUARIOS (
    Id INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Login NVARCHAR(50) NOT NULL UNIQUE,
    Password NVARCHAR(100) NOT NULL,
    Nombre NVARCHAR(100) NULL,
    Iniciales NVARCHAR(10) NULL,
    Permisos NVARCHAR(200) NULL
)
