-- Seed data of the SQL Server stand-in (stubs/SqlServer), not part of the installation: the user of runs and tests: admin / admin, with every permission.
INSERT INTO dbUSUARIOS (Login, Password, Nombre, Iniciales, Permisos)
VALUES ('admin', 'admin', 'Administrador', 'ADM', '1111111111111111111111111111111111111111111111111111111111111111')
