ALTER PROCEDURE Finproc_Trx_AR_TBImportInsert
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @TBCode nvarchar(20),
    @TBDescription nvarchar(100),
    @Debit decimal(22, 7),
    @Credit decimal(22, 7)
AS
INSERT INTO Trx_AR_TBImport (CompanyID, FiscalYear, FiscalMonth, TBCode, TBDescription, Debit, Credit)
VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @TBCode, @TBDescription, @Debit, @Credit)
