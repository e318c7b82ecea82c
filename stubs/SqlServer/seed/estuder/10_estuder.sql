-- Seed data of the SQL Server stand-in (stubs/SqlServer): seed of the Estuder tables (database/estuder/10_estuder.sql): the mail settings point at the mail stand-in.
INSERT INTO dbCONFIGURACION (SmtpServer, SmtpPort, SmtpLogin, SmtpPass, SmtpSSL, AdministratorEmail)
VALUES ('127.0.0.1', 2525, 'facturak@example.com', '', 0, 'admin@example.com')
