ALTER PROCEDURE Finproc_Trx_AR_TBImportDelete
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20)
AS
DELETE FROM Trx_AR_TBImport WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth
