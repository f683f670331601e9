-- What a CA item brings into a period of the capital-allowance entry screen: the qualifying
-- expenditure (@sQlyBF) and the residual expenditure (@sResBF) brought forward, and the initial and
-- annual allowances already claimed in the earlier periods of the year, which the screen takes off
-- this period's year-to-date allowances.
-- Rule: brought forward = the previous year's closing rows (period 99) plus every movement of the earlier
-- periods of this year; the residual brought forward is less the allowances claimed in those periods.
ALTER PROCEDURE Finproc_Trx_AR_CAEntry_BFRetrieve
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sMonth nvarchar(20),
    @Fin_AR_CAItem_Code int,
    @sTransactionType nvarchar(20),
    @sResBF float OUTPUT,
    @sQlyBF float OUTPUT,
    @sAnualAllowances float OUTPUT,
    @sInitialAllowances float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nCA int
    DECLARE @nPeriod int
    DECLARE @nPeriods int
    DECLARE @k int
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @nIARate numeric(22, 10)
    DECLARE @nAARate numeric(22, 10)
    DECLARE @bFactor bit
    DECLARE @bClaimIADispose bit
    DECLARE @nAmt numeric(22, 7)
    DECLARE @nIA numeric(22, 7)
    DECLARE @nAA numeric(22, 7)
    DECLARE @nClaimIA numeric(22, 7)
    DECLARE @nClaimAA numeric(22, 7)
    DECLARE @ca TABLE (DataType nvarchar(20), Period int, Kind nvarchar(10), Amt numeric(22, 7))

    SET @nCompanyID = CAST(@sCompanyID AS int)
    SET @nCA = @Fin_AR_CAItem_Code
    SELECT @sPrevYear = MAX(FiscalYear) FROM M_Period WHERE CompanyID = @nCompanyID AND FiscalYear < @sYear
    SET @nPeriod = CAST(@sMonth AS int)

    -- The movements of the CA item, one row each: Period 0 holds the previous year's closing rows (its
    -- period 99), 1..n the current year's periods; QUALIFYING is qualifying expenditure, RESIDUAL the
    -- residual expenditure. Its capital-allowance entries (the QUALIFYING row holds expenditure, the
    -- NONQUALIFYING row residual), hire-purchase principal (both), transfers in and out (cost and
    -- residual moved) and disposals (cost and TWDV taken off), qualifying rows only, as the CA entry
    -- screen reads them.
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT CASE WHEN B.DataType = 'QUALIFYING' THEN 'QUALIFYING' ELSE 'RESIDUAL' END,
           CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'ADD',
           ISNULL(B.Addition, 0)
    FROM Trx_AR_CAEntry_Main A INNER JOIN Trx_AR_CAEntry_Detail B ON A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @nCA
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT CASE WHEN B.DataType = 'QUALIFYING' THEN 'QUALIFYING' ELSE 'RESIDUAL' END,
           CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'ADJ',
           ISNULL(B.HistoricalAdjustment, 0) + ISNULL(B.AdjImpairment, 0)
    FROM Trx_AR_CAEntry_Main A INNER JOIN Trx_AR_CAEntry_Detail B ON A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @nCA
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'QUALIFYING', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'HP', ISNULL(B.PrincipleAmt, 0)
    FROM Trx_AR_HPEntry_Main A INNER JOIN Trx_AR_HPEntry_Detail B ON A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'RESIDUAL', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'HP', ISNULL(B.PrincipleAmt, 0)
    FROM Trx_AR_HPEntry_Main A INNER JOIN Trx_AR_HPEntry_Detail B ON A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'QUALIFYING', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRFOUT', ISNULL(B.CVAmt, 0) * -1
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_From_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'RESIDUAL', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRFOUT', ISNULL(B.ResidualAmt, 0) * -1
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_From_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'QUALIFYING', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRFIN', ISNULL(B.CVAmt, 0)
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_To_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'RESIDUAL', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRFIN', ISNULL(B.ResidualAmt, 0)
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_To_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'QUALIFYING', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'DISP', ISNULL(B.Cost, 0) * -1
    FROM Trx_AR_Disposal_Main A INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @ca (DataType, Period, Kind, Amt)
    SELECT 'RESIDUAL', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'DISP', ISNULL(B.TWDV, 0) * -1
    FROM Trx_AR_Disposal_Main A INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @nCA AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)

    -- The allowances already claimed in the earlier periods of this year (by period only; by year the
    -- period is the whole year and none come before it), period by period as the CA entry screen
    -- claims them:
    --   initial allowance = round(IA rate % x (addition + hire-purchase instalment)) of the period; once
    --     the year to date has a disposal, and the AR profile does not let IA be claimed with one
    --     (ClaimIADispose), no more IA and the IA claimed so far is given back (a negative IA);
    --   annual allowance  = round(periods elapsed / periods of the year x AA rate % x qualifying
    --     expenditure carried forward (x CAValue1 / CAValue2 of the company where the CA item uses the
    --     rate factor)) less the AA claimed in the periods before; never more than the residual
    --     expenditure less the period's IA; none when the year-to-date amount is nil.
    SET @nIA = 0.0
    SET @nAA = 0.0
    IF @sTransactionType <> 'YEAR' AND @nPeriod > 1
    BEGIN
        SELECT @nIARate = ISNULL(B.InitialAllowanceRate, 0), @nAARate = ISNULL(B.AnnualAllowanceRate, 0), @bFactor = ISNULL(A.AnnualAllowanceRateFactor, 0)
        FROM M_AR_CAItem A INNER JOIN M_AR_RateOfCapitalAllowance B ON A.Fin_Class_Code = B.Fin_Class_Code
        WHERE A.Fin_AR_CAItem_Code = @nCA
        IF @bFactor = 1
            SELECT @nAARate = @nAARate * CASE WHEN ISNULL(CAValue2, 0) > 0 THEN CAST(CAValue1 AS numeric(22, 10)) / CAValue2 ELSE 1.0 END
            FROM M_CompanyProfile WHERE CompanyID = @nCompanyID
        SELECT @bClaimIADispose = ISNULL(ClaimIADispose, 0) FROM M_AR_Profile WHERE CompanyID = @nCompanyID
        SET @bClaimIADispose = ISNULL(@bClaimIADispose, 0)
        SELECT @nPeriods = COUNT(FiscalMonth) FROM M_Period WHERE CompanyID = @nCompanyID AND FiscalYear = @sYear
        IF ISNULL(@nPeriods, 0) < 1 SET @nPeriods = 1
        SET @k = 1
        WHILE @k < @nPeriod
        BEGIN
            IF @bClaimIADispose = 0 AND EXISTS (SELECT 1 FROM @ca WHERE DataType = 'QUALIFYING' AND Kind = 'DISP' AND Period >= 1 AND Period <= @k AND Amt <> 0)
                SET @nClaimIA = 0.0 - @nIA
            ELSE
            BEGIN
                SELECT @nAmt = ISNULL(SUM(Amt), 0.0) FROM @ca WHERE DataType = 'QUALIFYING' AND Period = @k AND Kind IN ('ADD', 'HP')
                SET @nClaimIA = ROUND(@nIARate / 100.0 * @nAmt, 0)
            END
            SELECT @nAmt = ISNULL(SUM(Amt), 0.0) FROM @ca WHERE DataType = 'QUALIFYING' AND Period <= @k
            SET @nClaimAA = @nAARate / 100.0 * @nAmt
            IF @nClaimAA > 0
            BEGIN
                SET @nClaimAA = ROUND(@nClaimAA * @k / @nPeriods, 0) - @nAA
                SELECT @nAmt = ISNULL(SUM(Amt), 0.0) FROM @ca WHERE DataType = 'RESIDUAL' AND Period <= @k
                SET @nAmt = @nAmt - @nIA - @nAA
                IF @nClaimAA > @nAmt - @nClaimIA SET @nClaimAA = @nAmt - @nClaimIA
            END
            ELSE
                SET @nClaimAA = 0.0
            SET @nIA = @nIA + @nClaimIA
            SET @nAA = @nAA + @nClaimAA
            SET @k = @k + 1
        END
    END

    SELECT @nAmt = ISNULL(SUM(Amt), 0.0) FROM @ca WHERE DataType = 'QUALIFYING' AND Period < @nPeriod
    SET @sQlyBF = @nAmt
    SELECT @nAmt = ISNULL(SUM(Amt), 0.0) FROM @ca WHERE DataType = 'RESIDUAL' AND Period < @nPeriod
    SET @sResBF = @nAmt - @nIA - @nAA
    SET @sAnualAllowances = @nAA
    SET @sInitialAllowances = @nIA
END
