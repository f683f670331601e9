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
    DECLARE @CompanyID int, @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    DECLARE @Utilised float
    -- Adjusted income of the source for the year to the period, as the computation of chargeable income reckons it.
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, @sPeriod, @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
    IF @AdjIncome < 0
        SET @nAdjustedLoss = -@AdjIncome
    ELSE
        SET @nAdjustedLoss = 0.0
    -- Pioneer losses used against the exempt income of the period (entered there as a negative
    -- amount) reduce the balance.
    SELECT @nOffSetAgainstPioneerIncome = ISNULL(SUM(UtilisationPioneerBusinessLoss), 0) FROM Trx_AR_ExemptedPioneerIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @nPioneerLossForFeitedBF = ISNULL(SUM(Forfeited), 0) FROM Trx_AR_PioneerLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    -- Brought forward: earlier years' adjustments and forfeits, this year's earlier adjustments,
    -- the pioneer losses used in every earlier period (negative) and every earlier year's adjusted loss
    -- (the year's own loss to the period is the adjusted loss above).
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(Forfeited, 0)), 0) FROM Trx_AR_PioneerLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    SELECT @Utilised = ISNULL(SUM(HistoricalAdjustment), 0) FROM Trx_AR_PioneerLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @Utilised
    SELECT @Utilised = ISNULL(SUM(UtilisationPioneerBusinessLoss), 0) FROM Trx_AR_ExemptedPioneerIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
    SET @nBalanceBF = @nBalanceBF + @Utilised
    DECLARE @Y nvarchar(20), @NextY nvarchar(20)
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
        EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @Y, '', @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
        IF @AdjIncome < 0
            SET @nBalanceBF = @nBalanceBF - @AdjIncome
    END
END
