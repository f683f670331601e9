-- The movement of the deferred tax liability on capital allowances in a company's period: the liability
-- at the end of the period before (the last period of the previous year for a year's first; 0 without
-- one), the liability at the end of this period, and the movement between them (charge or credit of the
-- period). Each liability is the one of the Deferred Tax Liabilities computation, which this calls. The
-- patch runs this script on its own (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_Trx_DeferredTaxLiabilities_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nBalanceBF float OUTPUT,
    @nMovement float OUTPUT,
    @nBalanceCF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @sPrevMonth nvarchar(20)
    DECLARE @nDifference float
    DECLARE @nRate float
    SET @nBalanceBF = 0
    SELECT TOP 1 @sPrevYear = FiscalYear, @sPrevMonth = FiscalMonth FROM M_Period
     WHERE CompanyID = CAST(@sCompanyID AS int)
       AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
     ORDER BY CAST(FiscalYear AS int) DESC, CAST(FiscalMonth AS int) DESC
    IF @sPrevYear IS NOT NULL
        EXEC Finproc_Trx_DeferredTaxLiabilities_Computation @sCompanyID, @sPrevYear, @sPrevMonth, @nDifference OUTPUT, @nRate OUTPUT, @nBalanceBF OUTPUT
    EXEC Finproc_Trx_DeferredTaxLiabilities_Computation @sCompanyID, @sYear, @sPeriod, @nDifference OUTPUT, @nRate OUTPUT, @nBalanceCF OUTPUT
    SET @nBalanceBF = ISNULL(@nBalanceBF, 0)
    SET @nBalanceCF = ISNULL(@nBalanceCF, 0)
    SET @nMovement = @nBalanceCF - @nBalanceBF
END
