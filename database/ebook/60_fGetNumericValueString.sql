-- The digits of a text, in order ('0' when it has none): 016 CLS_ComprobanteDAO.7 orders folios and control numbers by them.
CREATE FUNCTION dbo.fGetNumericValueString (@Value NVARCHAR(4000))
RETURNS NVARCHAR(4000)
AS
BEGIN
    DECLARE @Result NVARCHAR(4000) = ''
    DECLARE @Position INT = 1
    WHILE @Position <= LEN(@Value)
    BEGIN
        IF SUBSTRING(@Value, @Position, 1) BETWEEN '0' AND '9'
            SET @Result = @Result + SUBSTRING(@Value, @Position, 1)
        SET @Position = @Position + 1
    END
    IF @Result = ''
        SET @Result = '0'
    RETURN @Result
END
