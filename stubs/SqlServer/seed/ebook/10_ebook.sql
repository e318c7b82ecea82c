-- Seed data of the SQL Server stand-in (stubs/SqlServer): seed of the eBook registry (database/ebook/10_ebook.sql): project 1 of this system, whose three databases are
-- those of the stand-in server; CHK_NET reads it through CLS_Project.GetProjectFromSys.
INSERT INTO dbPROYECTOS (Id, ConfigurationName, EbookServer, EbookUser, EbookPassword, EbookDatabase,
    EstuderServer, EstuderUser, EstuderPassword, EstuderDatabase, PasswordServer, PasswordUser, PasswordPassword, PasswordDatabase,
    LicenseSerial, LicenseObjectId)
VALUES (1, 'Facturak', '127.0.0.1,33306', 'sa', 'Facturak.2026', 'efact_ebook',
    '127.0.0.1,33306', 'sa', 'Facturak.2026', 'efact_estuder', '127.0.0.1,33306', 'sa', 'Facturak.2026', 'efact_pass',
    '', '')
