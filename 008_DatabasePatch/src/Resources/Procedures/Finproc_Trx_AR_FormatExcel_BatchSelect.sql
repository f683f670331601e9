ALTER PROCEDURE Finproc_Trx_AR_FormatExcel_BatchSelect
    @CompanyID int,
    @BatchName nvarchar(250)
AS
SELECT CompanyID, BatchName, DefaultDirectory, ToDirectory, StartRow, AccountCode, Description, Debit,
    Credit, Prefix
FROM Trx_AR_FormatExcel_Batch
WHERE CompanyID = @CompanyID AND BatchName = @BatchName
