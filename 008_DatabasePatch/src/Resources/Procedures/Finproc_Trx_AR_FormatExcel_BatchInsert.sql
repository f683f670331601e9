ALTER PROCEDURE Finproc_Trx_AR_FormatExcel_BatchInsert
    @CompanyID int,
    @BatchName nvarchar(250),
    @DefaultDirectory nvarchar(350),
    @ToDirectory nvarchar(350),
    @StartRow int,
    @AccountCode nvarchar(50),
    @Description nvarchar(50),
    @Debit nvarchar(50),
    @Credit nvarchar(50),
    @Prefix nvarchar(20)
AS
INSERT INTO Trx_AR_FormatExcel_Batch (CompanyID, BatchName, DefaultDirectory, ToDirectory, StartRow,
    AccountCode, Description, Debit, Credit, Prefix)
VALUES (@CompanyID, @BatchName, @DefaultDirectory, @ToDirectory, @StartRow,
    @AccountCode, @Description, @Debit, @Credit, @Prefix)
