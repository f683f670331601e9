ALTER PROCEDURE Finproc_Trx_AR_FormatExcel_BatchDelete
    @CompanyID int,
    @BatchName nvarchar(250)
AS
DELETE FROM Trx_AR_FormatExcel_Batch WHERE CompanyID = @CompanyID AND BatchName = @BatchName
