CREATE OR ALTER PROCEDURE Finproc_Trx_CapitalAllowance_DetailUpdate
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(2),
    @SubCategoryID nvarchar(20),
    @TrxID nvarchar(20),
    @ClassID nvarchar(20),
    @Description nvarchar(100),
    @YearOfPurchase nvarchar(4),
    @ItemNo nvarchar(20),
    @ItemNoRet varchar(20) = NULL,
    @UseFormula bit = 0
AS
UPDATE Trx_CapitalAllowance_Detail SET TrxID = CAST(@TrxID AS int), SubCategoryID = CAST(@SubCategoryID AS int), ClassID = CAST(@ClassID AS int),
    Description = @Description, YearOfPurchase = @YearOfPurchase, UseFormula = @UseFormula
WHERE ItemNo = CAST(@ItemNo AS int) AND CompanyID = CAST(@CompanyID AS int)
