ALTER PROCEDURE Finproc_M_AR_AccCodeUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @DataType nvarchar(20),
    @Fin_AR_Offset_AccCode int = NULL,
    @SetupUsePercentage bit = 0,
    @SetupNonDeductExpPercentageOffset decimal(18, 2) = 0,
    @SetupDeductAggregateIncome bit = 0,
    @SetupPartialAllowable bit = 0,
    @Fin_AR_AccCode int
AS
UPDATE M_AR_AccCode SET Code = @Code, Description = @Description, DataType = @DataType,
    Fin_AR_Offset_AccCode = @Fin_AR_Offset_AccCode, SetupUsePercentage = ISNULL(@SetupUsePercentage, 0),
    SetupNonDeductExpPercentageOffset = ISNULL(@SetupNonDeductExpPercentageOffset, 0),
    SetupDeductAggregateIncome = ISNULL(@SetupDeductAggregateIncome, 0), SetupPartialAllowable = ISNULL(@SetupPartialAllowable, 0)
WHERE CompanyID = @CompanyID AND Fin_AR_AccCode = @Fin_AR_AccCode
