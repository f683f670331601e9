ALTER PROCEDURE Finproc_M_AR_AssetItemUpdate
    @CompanyID int,
    @Fin_AR_SubCategory_Code int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @DepreciationRatePercentage float,
    @DepreciationRateDenominator float,
    @DepreciationRateNumerator float,
    @TypeOfFinancingCode nvarchar(20),
    @ThresholdAmount float,
    @UseThreshold bit,
    @RestrictCarryForward bit,
    @NetBookValueRestriction bit,
    @NetBookValueRestrictionType nvarchar(50),
    @NetBookValueRestrictionAmt numeric(22, 7),
    @IsDisposalItem bit = 0,
    @Fin_AR_Item_Code int
AS
UPDATE M_AR_AssetItem SET Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code, Code = @Code, Description = @Description,
    Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code, Fin_AR_Location_Code = @Fin_AR_Location_Code,
    Fin_AR_Department_Code = @Fin_AR_Department_Code, DepreciationRatePercentage = @DepreciationRatePercentage,
    DepreciationRateDenominator = @DepreciationRateDenominator, DepreciationRateNumerator = @DepreciationRateNumerator,
    TypeOfFinancingCode = @TypeOfFinancingCode, ThresholdAmount = @ThresholdAmount, UseThreshold = @UseThreshold,
    RestrictCarryForward = @RestrictCarryForward, NetBookValueRestriction = @NetBookValueRestriction,
    NetBookValueRestrictionType = @NetBookValueRestrictionType, NetBookValueRestrictionAmt = @NetBookValueRestrictionAmt,
    IsDisposalItem = ISNULL(@IsDisposalItem, 0),
    Fin_AR_MainCategory_Code = (SELECT Fin_AR_MainCategory_Code FROM M_AR_SubCategory WHERE Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code)
WHERE CompanyID = @CompanyID AND Fin_AR_Item_Code = @Fin_AR_Item_Code
-- Its capital allowance items follow the asset item's sub category and type of financing.
UPDATE M_AR_CAItem SET Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code, TypeOfFinancingCode = @TypeOfFinancingCode
WHERE CompanyID = @CompanyID AND Fin_AR_Item_Code = @Fin_AR_Item_Code
