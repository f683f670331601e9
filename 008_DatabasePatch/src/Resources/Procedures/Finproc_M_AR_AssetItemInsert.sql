ALTER PROCEDURE Finproc_M_AR_AssetItemInsert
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
    @Fin_AR_M_ReturnCode int = NULL OUTPUT
AS
INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, Fin_AR_Location_Code,
    Fin_AR_Department_Code, DepreciationRatePercentage, DepreciationRateDenominator, DepreciationRateNumerator, TypeOfFinancingCode,
    ThresholdAmount, UseThreshold, RestrictCarryForward, NetBookValueRestriction, NetBookValueRestrictionType,
    NetBookValueRestrictionAmt, IsDisposalItem)
VALUES (@CompanyID, @Fin_AR_SubCategory_Code, @Code, @Description, @Fin_AR_BizSource_Code, @Fin_AR_Location_Code,
    @Fin_AR_Department_Code, @DepreciationRatePercentage, @DepreciationRateDenominator, @DepreciationRateNumerator, @TypeOfFinancingCode,
    @ThresholdAmount, @UseThreshold, @RestrictCarryForward, @NetBookValueRestriction, @NetBookValueRestrictionType,
    @NetBookValueRestrictionAmt, ISNULL(@IsDisposalItem, 0))
SET @Fin_AR_M_ReturnCode = SCOPE_IDENTITY()
