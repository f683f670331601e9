ALTER PROCEDURE Finproc_M_AR_CAItemUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_Item_Code int,
    @DateOfPurchase datetime,
    @Fin_Class_Code int,
    @AnnualAllowanceRateFactor bit,
    @IsDisposalItem bit = 0,
    @Fin_AR_CAItem_Code int
AS
UPDATE M_AR_CAItem SET Code = @Code, Description = @Description, Fin_AR_Item_Code = @Fin_AR_Item_Code,
    DateOfPurchase = @DateOfPurchase, Fin_Class_Code = @Fin_Class_Code, AnnualAllowanceRateFactor = @AnnualAllowanceRateFactor,
    IsDisposalItem = ISNULL(@IsDisposalItem, 0)
WHERE CompanyID = @CompanyID AND Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code
