-- Pioneer losses of a period: the adjusted loss, the part set off against pioneer income, forfeits brought forward this year and the balance brought forward.
ALTER PROCEDURE Finproc_Trx_AR_PioneerLoss_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAdjustedLoss float OUTPUT,
    @nOffSetAgainstPioneerIncome float OUTPUT,
    @nPioneerLossForFeitedBF float OUTPUT,
    @nBalanceBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PL numeric(22, 7), @NDE numeric(22, 7), @DD numeric(22, 7), @NBI numeric(22, 7), @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    DECLARE @Utilised float
    -- Adjusted income: profit or loss before tax, add back non-deductible expenses, less double
    -- deductions / non-taxable income and the non-business income taken out of it.
    SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_AR_PLBeforeTax WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_AR_DoubleDeductNonTaxPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @AdjIncome = @PL + @NDE - @DD - @NBI
    IF @AdjIncome < 0
        SET @nAdjustedLoss = -@AdjIncome
    ELSE
        SET @nAdjustedLoss = 0.0
    -- Pioneer losses used against the exempt income of the period (entered there as a negative
    -- amount) reduce the balance.
    SELECT @nOffSetAgainstPioneerIncome = ISNULL(SUM(UtilisationPioneerBusinessLoss), 0) FROM Trx_AR_ExemptedPioneerIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @nPioneerLossForFeitedBF = ISNULL(SUM(Forfeited), 0) FROM Trx_AR_PioneerLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    -- Brought forward: earlier years' adjustments and forfeits, this year's earlier adjustments,
    -- the pioneer losses used in every earlier period (negative) and every earlier period's adjusted loss.
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(Forfeited, 0)), 0) FROM Trx_AR_PioneerLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    SELECT @Utilised = ISNULL(SUM(HistoricalAdjustment), 0) FROM Trx_AR_PioneerLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @Utilised
    SELECT @Utilised = ISNULL(SUM(UtilisationPioneerBusinessLoss), 0) FROM Trx_AR_ExemptedPioneerIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
    SET @nBalanceBF = @nBalanceBF + @Utilised
    DECLARE @Y nvarchar(20), @M nvarchar(20), @NextY nvarchar(20), @NextM nvarchar(20)
    SET @Y = NULL
    WHILE 1 = 1
    BEGIN
        SET @NextY = NULL
        SELECT TOP 1 @NextY = FiscalYear, @NextM = FiscalMonth FROM M_Period
         WHERE CompanyID = @CompanyID
           AND (@Y IS NULL OR CAST(FiscalYear AS int) > CAST(@Y AS int) OR (FiscalYear = @Y AND CAST(FiscalMonth AS int) > CAST(@M AS int)))
           AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
         ORDER BY CAST(FiscalYear AS int), CAST(FiscalMonth AS int)
        IF @NextY IS NULL
            BREAK
        SET @Y = @NextY
        SET @M = @NextM
        SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_AR_PLBeforeTax WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @Y AND CAST(FiscalMonth AS int) = CAST(@M AS int)
        SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @Y AND CAST(FiscalMonth AS int) = CAST(@M AS int)
        SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_AR_DoubleDeductNonTaxPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @Y AND CAST(FiscalMonth AS int) = CAST(@M AS int)
        SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @Y AND CAST(FiscalMonth AS int) = CAST(@M AS int)
        SET @AdjIncome = @PL + @NDE - @DD - @NBI
        IF @AdjIncome < 0
            SET @nBalanceBF = @nBalanceBF - @AdjIncome
    END
END
