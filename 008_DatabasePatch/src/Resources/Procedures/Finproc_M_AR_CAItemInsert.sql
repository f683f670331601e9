ALTER PROCEDURE Finproc_M_AR_CAItemInsert
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_Item_Code int,
    @DateOfPurchase datetime,
    @Fin_Class_Code int,
    @AnnualAllowanceRateFactor bit,
    @IsDisposalItem bit = 0,
    @Fin_AR_M_ReturnCode int = NULL OUTPUT
AS
INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, DateOfPurchase, Fin_Class_Code,
    AnnualAllowanceRateFactor, IsDisposalItem)
VALUES (@CompanyID, @Code, @Description, @Fin_AR_Item_Code, @DateOfPurchase, @Fin_Class_Code,
    @AnnualAllowanceRateFactor, ISNULL(@IsDisposalItem, 0))
SET @Fin_AR_M_ReturnCode = SCOPE_IDENTITY()
