-- The Business Losses screen's figures for a company's period. The adjusted business income of a span is the
-- Profit/(Loss) Before Taxation (Trx_GeneralValue PLBEFORETAX) + non-deductible expenses (permanent
-- differences) - double deductions - non-business income of the current year, as Group Relief computes it.
-- @nBalanceBF: the unabsorbed losses before the period: historical adjustments (BUSINESSLOSSESS) less
-- forfeited losses (BUSSINESSFORFEITED) less the adjusted income of all earlier periods, never below 0.
-- With the period's own adjustment and forfeiture added, a positive adjusted income of the period absorbs the
-- losses: @nAggregate is what is left of them and @nChargeable is 0; an adjusted loss leaves the losses in
-- @nAggregate and adds the new loss as @nChargeable, so that carried forward = @nAggregate + @nChargeable.
-- The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_BusinessLosses_Computation') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_BusinessLosses_Computation
EXEC('CREATE PROCEDURE Finproc_Trx_BusinessLosses_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nAggregate nvarchar(25) = NULL OUTPUT,
    @nChargeable nvarchar(25) = NULL OUTPUT,
    @nBalanceBF nvarchar(25) = NULL OUTPUT
AS
DECLARE @CoID int
DECLARE @Period int
DECLARE @PriorAdj numeric(22, 7)
DECLARE @Adj numeric(22, 7)
DECLARE @PriorLoss numeric(22, 7)
DECLARE @Loss numeric(22, 7)
DECLARE @BF numeric(22, 7)
DECLARE @Available numeric(22, 7)
DECLARE @Aggregate numeric(22, 7)
DECLARE @Chargeable numeric(22, 7)
SET @CoID = CAST(@sCompanyID AS int)
SET @Period = CAST(@sPeriod AS int)
SELECT @PriorAdj = ISNULL(SUM(CASE WHEN X.FiscalYear < @sYear OR X.FiscalMonth < @Period THEN X.Amount ELSE 0.0 END), 0.0),
       @Adj = ISNULL(SUM(CASE WHEN X.FiscalYear = @sYear AND X.FiscalMonth = @Period THEN X.Amount ELSE 0.0 END), 0.0)
FROM (SELECT FiscalYear, CAST(FiscalMonth AS int) AS FiscalMonth, ISNULL(Amount, 0.0) AS Amount FROM Trx_GeneralValue
      WHERE CompanyId = @CoID AND Code = ''PLBEFORETAX'' AND FiscalYear <= @sYear
      UNION ALL
      SELECT FiscalYear, CAST(FiscalMonth AS int), ISNULL(Amount, 0.0) FROM Trx_NonDeductableExpensesPD
      WHERE CompanyID = @CoID AND FiscalYear <= @sYear
      UNION ALL
      SELECT FiscalYear, CAST(FiscalMonth AS int), -ISNULL(Amount, 0.0) FROM Trx_DoubleDeductNonTaxPD
      WHERE CompanyID = @CoID AND FiscalYear <= @sYear
      UNION ALL
      SELECT FiscalYear, CAST(FiscalMonth AS int), -ISNULL(IncomeCurrentYear, 0.0) FROM Trx_NonBusinessIncome
      WHERE CompanyID = @CoID AND FiscalYear <= @sYear) X
WHERE X.FiscalYear < @sYear OR X.FiscalMonth <= @Period
SELECT @PriorLoss = ISNULL(SUM(CASE WHEN G.FiscalYear < @sYear OR CAST(G.FiscalMonth AS int) < @Period
                                    THEN CASE WHEN G.Code = ''BUSINESSLOSSESS'' THEN ISNULL(G.Amount, 0.0) ELSE -ISNULL(G.Amount, 0.0) END
                                    ELSE 0.0 END), 0.0),
       @Loss = ISNULL(SUM(CASE WHEN G.FiscalYear = @sYear AND CAST(G.FiscalMonth AS int) = @Period
                               THEN CASE WHEN G.Code = ''BUSINESSLOSSESS'' THEN ISNULL(G.Amount, 0.0) ELSE -ISNULL(G.Amount, 0.0) END
                               ELSE 0.0 END), 0.0)
FROM Trx_GeneralValue G
WHERE G.CompanyId = @CoID AND G.Code IN (''BUSINESSLOSSESS'', ''BUSSINESSFORFEITED'')
  AND (G.FiscalYear < @sYear OR (G.FiscalYear = @sYear AND CAST(G.FiscalMonth AS int) <= @Period))
SET @BF = @PriorLoss - @PriorAdj
IF @BF < 0.0
    SET @BF = 0.0
SET @Available = @BF + @Loss
IF @Adj >= 0.0
BEGIN
    IF @Adj > @Available
        SET @Aggregate = 0.0
    ELSE
        SET @Aggregate = @Available - @Adj
    SET @Chargeable = 0.0
END
ELSE
BEGIN
    SET @Aggregate = @Available
    SET @Chargeable = -@Adj
END
SET @nBalanceBF = CAST(@BF AS nvarchar(25))
SET @nAggregate = CAST(@Aggregate AS nvarchar(25))
SET @nChargeable = CAST(@Chargeable AS nvarchar(25))')
