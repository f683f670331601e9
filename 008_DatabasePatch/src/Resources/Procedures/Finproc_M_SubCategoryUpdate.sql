ALTER PROCEDURE Finproc_M_SubCategoryUpdate
    @SubCategoryID int,
    @CompanyID int,
    @TypeOfFinancingCode nvarchar(20),
    @Description nvarchar(100),
    @CategoryID int,
    @DepreciationRatePercentage float,
    @DepreciationRateDenominator float,
    @DepreciationRateNumerator float,
    @ThresholdAmount float,
    @UseThreshold bit,
    @RestrictCarryForward bit,
    @NetBookValueRestriction bit,
    @NetBookValueRestrictionType nvarchar(50),
    @NetBookValueRestrictionAmt numeric(22, 7),
    @SubCategoryIDRet nvarchar(20) = NULL
AS
UPDATE M_SubCategory SET CategoryID = @CategoryID, Description = @Description, TypeOfFinancingCode = @TypeOfFinancingCode,
    DepreciationRatePercentage = @DepreciationRatePercentage, DepreciationRateDenominator = @DepreciationRateDenominator,
    DepreciationRateNumerator = @DepreciationRateNumerator, ThresholdAmount = @ThresholdAmount, UseThreshold = @UseThreshold,
    RestrictCarryForward = @RestrictCarryForward, NetBookValueRestriction = @NetBookValueRestriction,
    NetBookValueRestrictionType = @NetBookValueRestrictionType, NetBookValueRestrictionAmt = @NetBookValueRestrictionAmt
WHERE CompanyID = @CompanyID AND SubCategoryID = @SubCategoryID
