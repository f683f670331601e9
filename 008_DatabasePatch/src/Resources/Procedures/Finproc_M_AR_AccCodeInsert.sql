ALTER PROCEDURE Finproc_M_AR_AccCodeInsert
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @DataType nvarchar(20),
    @Fin_AR_Offset_AccCode int = NULL,
    @SetupUsePercentage bit = 0,
    @SetupNonDeductExpPercentageOffset decimal(18, 2) = 0,
    @SetupDeductAggregateIncome bit = 0,
    @SetupPartialAllowable bit = 0,
    @Fin_AR_M_ReturnCode int = NULL OUTPUT
AS
INSERT INTO M_AR_AccCode (CompanyID, Code, Description, DataType, Fin_AR_Offset_AccCode, SetupUsePercentage,
    SetupNonDeductExpPercentageOffset, SetupDeductAggregateIncome, SetupPartialAllowable)
VALUES (@CompanyID, @Code, @Description, @DataType, @Fin_AR_Offset_AccCode, ISNULL(@SetupUsePercentage, 0),
    ISNULL(@SetupNonDeductExpPercentageOffset, 0), ISNULL(@SetupDeductAggregateIncome, 0), ISNULL(@SetupPartialAllowable, 0))
SET @Fin_AR_M_ReturnCode = SCOPE_IDENTITY()
