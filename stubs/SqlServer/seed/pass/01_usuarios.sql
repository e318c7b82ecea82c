-- The user of runs and tests: admin / admin, with every permission.
INSERT INTO dbUSUARIOS (Login, Password, Nombre, Iniciales, Permisos)
VALUES ('admin', 'admin', 'Administrador', 'ADM', '1111111111111111111111111111111111111111111111111111111111111111')
