-- The Current Tax Liabilities screen's figures for a company's period, each signed as it moves the
-- liability: @nCurrentProvision the provision for taxation of the period (Trx_UnderOverProvision
-- PROVISIONTAXATION), @nTaxAtSource the tax deducted at source from non-business income (negative),
-- @nPaymentRecovery the tax paid less recovered (Trx_UnderOverProvision PAYMENTRECOVERY, negative),
-- @nUnderOver the under/(over) provision (Trx_GeneralValue UNDEROVER), @nBalanceBF the liability before the
-- period: all those movements of earlier periods and years plus their historical adjustments
-- (Trx_GeneralValue TAXLIABILITIES). The patch runs this script on its own (no create step), so it replaces
-- the procedure whole.
IF OBJECT_ID('Finproc_Trx_CurrentTaxLiabilities_Computation') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_CurrentTaxLiabilities_Computation
EXEC('CREATE PROCEDURE Finproc_Trx_CurrentTaxLiabilities_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nCurrentProvision nvarchar(25) = NULL OUTPUT,
    @nTaxAtSource nvarchar(25) = NULL OUTPUT,
    @nPaymentRecovery nvarchar(25) = NULL OUTPUT,
    @nUnderOver nvarchar(25) = NULL OUTPUT,
    @nBalanceBF nvarchar(25) = NULL OUTPUT
AS
DECLARE @CoID int
DECLARE @Period int
DECLARE @Provision numeric(22, 7)
DECLARE @Payment numeric(22, 7)
DECLARE @Source numeric(22, 7)
DECLARE @UnderOver numeric(22, 7)
DECLARE @BF numeric(22, 7)
DECLARE @BFMove numeric(22, 7)
DECLARE @BFSource numeric(22, 7)
SET @CoID = CAST(@sCompanyID AS int)
SET @Period = CAST(@sPeriod AS int)
SELECT @Provision = ISNULL(SUM(CASE WHEN FiscalYear = @sYear AND CAST(FiscalMonth AS int) = @Period AND GroupType = ''PROVISIONTAXATION'' THEN Amount ELSE 0.0 END), 0.0),
       @Payment = ISNULL(SUM(CASE WHEN FiscalYear = @sYear AND CAST(FiscalMonth AS int) = @Period AND GroupType = ''PAYMENTRECOVERY'' THEN Amount ELSE 0.0 END), 0.0),
       @BFMove = ISNULL(SUM(CASE WHEN FiscalYear < @sYear OR CAST(FiscalMonth AS int) < @Period
                                 THEN CASE WHEN GroupType = ''PAYMENTRECOVERY'' THEN -ISNULL(Amount, 0.0) ELSE ISNULL(Amount, 0.0) END
                                 ELSE 0.0 END), 0.0)
FROM Trx_UnderOverProvision
WHERE CompanyID = @CoID AND GroupType IN (''PROVISIONTAXATION'', ''PAYMENTRECOVERY'')
  AND (FiscalYear < @sYear OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= @Period))
SELECT @Source = ISNULL(SUM(CASE WHEN FiscalYear = @sYear AND CAST(FiscalMonth AS int) = @Period THEN TaxAtSource ELSE 0.0 END), 0.0),
       @BFSource = ISNULL(SUM(CASE WHEN FiscalYear < @sYear OR CAST(FiscalMonth AS int) < @Period THEN TaxAtSource ELSE 0.0 END), 0.0)
FROM Trx_NonBusinessIncome
WHERE CompanyID = @CoID AND (FiscalYear < @sYear OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= @Period))
SELECT @UnderOver = ISNULL(SUM(CASE WHEN FiscalYear = @sYear AND CAST(FiscalMonth AS int) = @Period AND Code = ''UNDEROVER'' THEN Amount ELSE 0.0 END), 0.0),
       @BF = ISNULL(SUM(CASE WHEN FiscalYear < @sYear OR CAST(FiscalMonth AS int) < @Period THEN Amount ELSE 0.0 END), 0.0)
FROM Trx_GeneralValue
WHERE CompanyId = @CoID AND Code IN (''UNDEROVER'', ''TAXLIABILITIES'')
  AND (FiscalYear < @sYear OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= @Period))
SET @nCurrentProvision = CAST(@Provision AS nvarchar(25))
SET @nTaxAtSource = CAST(-@Source AS nvarchar(25))
SET @nPaymentRecovery = CAST(-@Payment AS nvarchar(25))
SET @nUnderOver = CAST(@UnderOver AS nvarchar(25))
SET @nBalanceBF = CAST(@BF + @BFMove - @BFSource AS nvarchar(25))')
