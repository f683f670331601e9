ALTER PROCEDURE Finproc_M_SubCategoryInsert
    @SubCategoryID nvarchar(20) = NULL,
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
    @SubCategoryIDRet nvarchar(20) = NULL OUTPUT
AS
INSERT INTO M_SubCategory (CompanyID, CategoryID, Description, TypeOfFinancingCode, DepreciationRatePercentage,
    DepreciationRateDenominator, DepreciationRateNumerator, ThresholdAmount, UseThreshold, RestrictCarryForward,
    NetBookValueRestriction, NetBookValueRestrictionType, NetBookValueRestrictionAmt)
VALUES (@CompanyID, @CategoryID, @Description, @TypeOfFinancingCode, @DepreciationRatePercentage,
    @DepreciationRateDenominator, @DepreciationRateNumerator, @ThresholdAmount, @UseThreshold, @RestrictCarryForward,
    @NetBookValueRestriction, @NetBookValueRestrictionType, @NetBookValueRestrictionAmt)
SET @SubCategoryIDRet = SCOPE_IDENTITY()
