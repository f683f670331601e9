-- The movement of the current tax liabilities in a company's period: balance brought forward, the
-- period's historical adjustment (Trx_GeneralValue TAXLIABILITIES), provision, tax at source, payments
-- less recoveries, under / over provision, and the balance carried forward (all of them together). The
-- figures are those of the Current Tax Liabilities screen's computation, which this calls. The patch
-- runs this script on its own (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_Trx_CurrentTaxLiabilities_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nHistoricalAdjustment numeric(22, 7) OUTPUT,
    @nCurrentProvision numeric(22, 7) OUTPUT,
    @nTaxAtSource numeric(22, 7) OUTPUT,
    @nPaymentRecovery numeric(22, 7) OUTPUT,
    @nUnderOver numeric(22, 7) OUTPUT,
    @nBalanceBF numeric(22, 7) OUTPUT,
    @nBalanceCF numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sProvision nvarchar(25)
    DECLARE @sSource nvarchar(25)
    DECLARE @sPayment nvarchar(25)
    DECLARE @sUnderOver nvarchar(25)
    DECLARE @sBalanceBF nvarchar(25)
    EXEC Finproc_Trx_CurrentTaxLiabilities_Computation @sCompanyID, @sYear, @sPeriod,
        @sProvision OUTPUT, @sSource OUTPUT, @sPayment OUTPUT, @sUnderOver OUTPUT, @sBalanceBF OUTPUT
    SET @nCurrentProvision = CAST(ISNULL(@sProvision, '0') AS numeric(22, 7))
    SET @nTaxAtSource = CAST(ISNULL(@sSource, '0') AS numeric(22, 7))
    SET @nPaymentRecovery = CAST(ISNULL(@sPayment, '0') AS numeric(22, 7))
    SET @nUnderOver = CAST(ISNULL(@sUnderOver, '0') AS numeric(22, 7))
    SET @nBalanceBF = CAST(ISNULL(@sBalanceBF, '0') AS numeric(22, 7))
    SELECT @nHistoricalAdjustment = ISNULL(SUM(ISNULL(Amount, 0)), 0) FROM Trx_GeneralValue
    WHERE CompanyId = CAST(@sCompanyID AS int) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
      AND Code = 'TAXLIABILITIES'
    SET @nBalanceCF = @nBalanceBF + @nHistoricalAdjustment + @nCurrentProvision + @nTaxAtSource + @nPaymentRecovery + @nUnderOver
END
