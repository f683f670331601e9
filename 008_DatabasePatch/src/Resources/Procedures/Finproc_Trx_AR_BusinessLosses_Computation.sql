-- Business losses of a period (Trx_AR_BusinessLoss): losses brought forward, the losses available and the part set off against the aggregate income.
ALTER PROCEDURE Finproc_Trx_AR_BusinessLosses_Computation
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAggregate numeric(22, 7) OUTPUT,
    @nChargeable numeric(22, 7) OUTPUT,
    @nBalanceBF numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @AdjIncome numeric(22, 7), @NBI numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- The screen stands on the system source (Combine), under which no entry is made: it and 0 take every source.
    IF EXISTS (SELECT 1 FROM M_AR_BizSource WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND IsSystem = 1)
        SET @Fin_AR_BizSource_Code = 0
    DECLARE @HistAdj numeric(22, 7), @Forfeited numeric(22, 7), @CA numeric(22, 7), @AggregateIncome numeric(22, 7)
    -- Adjusted income for the year to the period, as the computation of chargeable income reckons it
    -- (a loss of an earlier period of the year is netted in it), and the non-business income taken out of it.
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, @sPeriod, @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int)
    -- Losses brought forward: year by year from the company's first, each year's losses entered less
    -- forfeited, with its adjusted loss, less what its aggregate income used; then the losses entered
    -- less forfeited in the earlier periods of this year.
    DECLARE @Y nvarchar(20), @NextY nvarchar(20), @Used numeric(22, 7)
    SET @nBalanceBF = 0.0
    SET @Y = NULL
    WHILE 1 = 1
    BEGIN
        SET @NextY = NULL
        SELECT TOP 1 @NextY = FiscalYear FROM M_Period
         WHERE CompanyID = @CompanyID AND (@Y IS NULL OR CAST(FiscalYear AS int) > CAST(@Y AS int)) AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
         ORDER BY CAST(FiscalYear AS int)
        IF @NextY IS NULL
            BREAK
        SET @Y = @NextY
        SELECT @Used = ISNULL(SUM(CASE WHEN Code = 'BUSSINESSFORFEITED' THEN -Amount ELSE Amount END), 0) FROM Trx_AR_BusinessLoss WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @Y
        SET @nBalanceBF = @nBalanceBF + @Used
        EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @Y, '', @sCompanyID, @Fin_AR_BizSource_Code, 0, @Used OUTPUT
        SELECT @AggregateIncome = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @Y
        -- @Used holds the year's adjusted income here: a loss joins the balance; an income, after
        -- the allowances and with the non-business income, is what the balance is set off against.
        IF @Used < 0
        BEGIN
            SET @nBalanceBF = @nBalanceBF - @Used
            SET @Used = 0.0
        END
        SELECT @CA = ISNULL(SUM(CapitalAllowanceUtilised), 0) + ISNULL(SUM(IBAUtilised), 0) FROM Trx_AR_UtilisationCA WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @Y
        SET @Used = @Used - @CA
        IF @Used < 0
            SET @Used = 0.0
        SET @Used = @Used + @AggregateIncome
        IF @nBalanceBF > 0
        BEGIN
            IF @Used > @nBalanceBF
                SET @Used = @nBalanceBF
            SET @nBalanceBF = @nBalanceBF - @Used
        END
    END
    SELECT @Used = ISNULL(SUM(CASE WHEN Code = 'BUSSINESSFORFEITED' THEN -Amount ELSE Amount END), 0) FROM Trx_AR_BusinessLoss WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @Used
    SELECT @HistAdj = ISNULL(SUM(Amount), 0) FROM Trx_AR_BusinessLoss WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Code = 'BUSINESSLOSSESS'
    SELECT @Forfeited = ISNULL(SUM(Amount), 0) FROM Trx_AR_BusinessLoss WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Code = 'BUSSINESSFORFEITED'
    -- Losses available: brought forward, adjusted and forfeited this period, and the adjusted loss of the year to the period.
    SET @nAggregate = @nBalanceBF + @HistAdj - @Forfeited
    IF @AdjIncome < 0
        SET @nAggregate = @nAggregate - @AdjIncome
    -- Aggregate income of the year to the period: statutory business income (after capital and industrial building allowances) and non-business income.
    SELECT @CA = ISNULL(SUM(CapitalAllowanceUtilised), 0) + ISNULL(SUM(IBAUtilised), 0) FROM Trx_AR_UtilisationCA WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int)
    SET @AggregateIncome = @AdjIncome - @CA
    IF @AggregateIncome < 0
        SET @AggregateIncome = 0.0
    SET @AggregateIncome = @AggregateIncome + @NBI
    -- The losses set off are limited by the aggregate income; they come back negative so that the
    -- balance carried forward is the losses available plus this figure.
    IF @nAggregate <= 0
        SET @nChargeable = 0.0
    ELSE IF @nAggregate < @AggregateIncome
        SET @nChargeable = -@nAggregate
    ELSE
        SET @nChargeable = -@AggregateIncome
END
