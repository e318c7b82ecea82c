-- Returns of the payroll-advance documents of a branch up to a date (003 xFEC500610: GetTableFromStoredProcedure("xFEC500610", @FechaIni, @FechaFin),
-- where the screen passes the branch as @FechaFin),
-- NumDocto first: the screen relates them to vFec_ReciboNomina by it and sums ImporteDev.
CREATE PROCEDURE xFEC500610
    @FechaIni DATETIME,
    @FechaFin NVARCHAR(50) = NULL
AS
BEGIN
    SELECT d.NumDocto, d.Partida, d.Concepto, d.ImporteDev
    FROM Doc_Det d INNER JOIN Doc_Enc e ON e.NumDocto = d.NumDocto
    WHERE e.Fecha <= @FechaIni AND e.IdSucursal = @FechaFin
END
