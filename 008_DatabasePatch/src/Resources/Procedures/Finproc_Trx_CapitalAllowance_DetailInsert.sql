CREATE OR ALTER PROCEDURE Finproc_Trx_CapitalAllowance_DetailInsert
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(2),
    @SubCategoryID nvarchar(20),
    @TrxID nvarchar(20),
    @ClassID nvarchar(20),
    @Description nvarchar(100),
    @YearOfPurchase nvarchar(4),
    @ItemNo nvarchar(20) = '',
    @ItemNoRet varchar(20) = NULL OUTPUT,
    @UseFormula bit = 0
AS
INSERT INTO Trx_CapitalAllowance_Detail (TrxID, CompanyID, FiscalYear, FiscalMonth, SubCategoryID, ClassID, Description, YearOfPurchase, UseFormula)
VALUES (CAST(@TrxID AS int), CAST(@CompanyID AS int), @FiscalYear, @FiscalMonth, CAST(@SubCategoryID AS int), CAST(@ClassID AS int),
    @Description, @YearOfPurchase, @UseFormula)
SET @ItemNoRet = CAST(SCOPE_IDENTITY() AS varchar(20))
