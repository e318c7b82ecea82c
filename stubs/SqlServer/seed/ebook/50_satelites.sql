-- Seed data of the SQL Server stand-in (stubs/SqlServer), not part of the installation: seed rows of the eBook tables of database/ebook/50_tablas_satelites.sql: a branch and series 'A', offered to the seed user.
INSERT INTO Fec_Sucursal (IdSucursal, Nombre) VALUES (1, 'Matriz')
INSERT INTO tblSeries (IdSerie, Serie, Descripcion) VALUES (1, 'A', 'Serie A')
INSERT INTO tblUserSeries (IdSerie, Usuario) VALUES (1, 'admin')
