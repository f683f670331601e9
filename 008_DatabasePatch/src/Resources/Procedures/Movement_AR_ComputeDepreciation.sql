-- Computes the depreciation charge for the period of each asset item in the list and posts it as the
-- "charge for the period" (Addition of the AP rows) of the item's asset-register entry for that period,
-- qualifying and non-qualifying, creating the entry when the period has none. The caller sends the
-- items in batches of up to 500 ("0,17,42": the leading 0 is no item) inside one transaction.
-- The rule is the one of the entry screen's "Compute Depreciation" (M_AR_Percent), with the item's own
-- rate and the company's factors:
--   base      = cost carried forward of each side (brought forward + historical adjustment + addition +
--               hire purchase + transfer + disposal + adjustment); what is left out of it follows the
--               company profile: DepDisposal and DepAsset: the disposals; DepDisposal only: disposals,
--               additions, transfers and adjustments; neither: additions, transfers and adjustments;
--               DepAsset only: nothing. With the item's threshold (UseThreshold) the qualifying base is
--               the threshold amount and the non-qualifying base what both sides hold above it (not below 0).
--   rate      = DepreciationRatePercentage / 100, or, without a percentage, Denominator / Numerator;
--               times the company's DepValue1 / DepValue2.
--   per year  = base x rate; by period (year type other than YEAR) the year's amount is spread evenly
--               over the periods of the year (base x rate / number of periods).
--   charge    = round(this period's amount + the earlier periods' amounts, each on its own balances)
--               - round(the earlier periods' amounts), so the rounded charges add up to the rounded
--               year to date (@IsYTD = 1: the year to date itself).
--   cap       = the charge never exceeds cost carried forward less the accumulated depreciation already
--               held (and less the minimum net book value on the side the item restricts), nor goes below 0.
-- @IsRptData = 1 returns the charges (Fin_AR_Item_Code, DataType, Charge) without posting them.
-- @UserName (the user running it) is not needed here: the caller writes the audit trail itself.
ALTER PROCEDURE Movement_AR_ComputeDepreciation
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nchar(20),
    @Fin_AR_Item_Code nvarchar(4000),
    @IsRptData bit,
    @UserName nvarchar(255),
    @IsYTD bit
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nItem int
    DECLARE @nPeriod int
    DECLARE @nPeriods int
    DECLARE @k int
    DECLARE @nPos int
    DECLARE @sList nvarchar(4000)
    DECLARE @sToken nvarchar(20)
    DECLARE @sYearType nvarchar(20)
    DECLARE @bDepAsset bit
    DECLARE @bDepDisposal bit
    DECLARE @nFactor numeric(22, 10)
    DECLARE @nRate numeric(22, 10)
    DECLARE @bThreshold bit
    DECLARE @nThreshold numeric(22, 7)
    DECLARE @bNBV bit
    DECLARE @sNBVType nvarchar(50)
    DECLARE @nNBV numeric(22, 7)
    DECLARE @nBalQ numeric(22, 7)
    DECLARE @nBalN numeric(22, 7)
    DECLARE @nLessQ numeric(22, 7)
    DECLARE @nLessN numeric(22, 7)
    DECLARE @nBaseQ numeric(22, 7)
    DECLARE @nBaseN numeric(22, 7)
    DECLARE @nCumQ numeric(22, 7)
    DECLARE @nCumN numeric(22, 7)
    DECLARE @nCurQ numeric(22, 7)
    DECLARE @nCurN numeric(22, 7)
    DECLARE @nChargeQ numeric(22, 7)
    DECLARE @nChargeN numeric(22, 7)
    DECLARE @nHeldQ numeric(22, 7)
    DECLARE @nHeldN numeric(22, 7)
    DECLARE @nLimit numeric(22, 7)
    DECLARE @nEntry int
    DECLARE @sK nvarchar(20)
    DECLARE @sCompany nvarchar(20)
    DECLARE @nHA numeric(22, 7)
    DECLARE @nBF numeric(22, 7)
    DECLARE @nAdd numeric(22, 7)
    DECLARE @nHP numeric(22, 7)
    DECLARE @nTrf numeric(22, 7)
    DECLARE @nDisp numeric(22, 7)
    DECLARE @nAdj numeric(22, 7)
    DECLARE @result TABLE (Fin_AR_Item_Code int, DataType nvarchar(20), Charge numeric(22, 7))

    SET @sCompany = RTRIM(@sCompanyID)
    SET @nCompanyID = CAST(@sCompany AS int)
    SET @nPeriod = CAST(@sPeriod AS int)
    SELECT @nPeriods = MAX(CAST(FiscalMonth AS int)) FROM M_Period WHERE CompanyID = @nCompanyID AND FiscalYear = @sYear
    SELECT @sYearType = ParameterID, @bDepAsset = ISNULL(DepAsset, 0), @bDepDisposal = ISNULL(DepDisposal, 0),
           @nFactor = CASE WHEN ISNULL(DepValue1, 0) > 0 AND ISNULL(DepValue2, 0) > 0 THEN CAST(DepValue1 AS numeric(22, 10)) / DepValue2 ELSE 1.0 END
    FROM M_CompanyProfile WHERE CompanyID = @nCompanyID
    IF ISNULL(@nPeriods, 0) < 1 SET @nPeriods = 1

    SET @sList = ISNULL(@Fin_AR_Item_Code, '')
    WHILE LEN(@sList) > 0
    BEGIN
        SET @nPos = CHARINDEX(',', @sList)
        IF @nPos = 0
        BEGIN
            SET @sToken = @sList
            SET @sList = ''
        END
        ELSE
        BEGIN
            SET @sToken = LEFT(@sList, @nPos - 1)
            SET @sList = SUBSTRING(@sList, @nPos + 1, 4000)
        END
        SET @nItem = CAST(@sToken AS int)
        IF @nItem <> 0
        BEGIN
            SELECT @bThreshold = ISNULL(UseThreshold, 0), @nThreshold = ISNULL(ThresholdAmount, 0),
                   @bNBV = ISNULL(NetBookValueRestriction, 0), @sNBVType = NetBookValueRestrictionType, @nNBV = ISNULL(NetBookValueRestrictionAmt, 0),
                   @nRate = CASE WHEN ISNULL(DepreciationRatePercentage, 0) > 0 THEN CAST(DepreciationRatePercentage AS numeric(22, 10)) / 100.0
                                 WHEN ISNULL(DepreciationRateNumerator, 0) > 0 THEN CAST(DepreciationRateDenominator AS numeric(22, 10)) / DepreciationRateNumerator
                                 ELSE 0.0 END
            FROM M_AR_AssetItem WHERE Fin_AR_Item_Code = @nItem AND CompanyID = @nCompanyID
            SET @nRate = @nRate * @nFactor
            SET @nCumQ = 0.0
            SET @nCumN = 0.0
            SET @nCurQ = 0.0
            SET @nCurN = 0.0
            -- By year the period itself is the only one; by period every period of the year up to it.
            IF @sYearType = 'YEAR' SET @k = @nPeriod ELSE SET @k = 1
            WHILE @k <= @nPeriod
            BEGIN
                -- The period's cost movements of each side, as the entry screen shows them; the base
                -- leaves out what the company profile says.
                SET @sK = CAST(@k AS nvarchar(20))
                EXEC Movement_AR_Trx_ComputationDepreciation_Select @sYear, @sK, @sCompany, @nItem, 'QUALIFYING', 'CSR',
                     @nHA OUTPUT, @nBF OUTPUT, @nAdd OUTPUT, @nHP OUTPUT, @nTrf OUTPUT, @nDisp OUTPUT, @nAdj OUTPUT
                SET @nBalQ = @nHA + @nBF + @nAdd + @nHP + @nTrf + @nDisp + @nAdj
                SET @nLessQ = 0.0
                IF @bDepDisposal = 1 SET @nLessQ = @nLessQ + @nDisp
                IF @bDepAsset = 0 SET @nLessQ = @nLessQ + @nAdd + @nTrf + @nAdj
                EXEC Movement_AR_Trx_ComputationDepreciation_Select @sYear, @sK, @sCompany, @nItem, 'NONQUALIFYING', 'CSR',
                     @nHA OUTPUT, @nBF OUTPUT, @nAdd OUTPUT, @nHP OUTPUT, @nTrf OUTPUT, @nDisp OUTPUT, @nAdj OUTPUT
                SET @nBalN = @nHA + @nBF + @nAdd + @nHP + @nTrf + @nDisp + @nAdj
                SET @nLessN = 0.0
                IF @bDepDisposal = 1 SET @nLessN = @nLessN + @nDisp
                IF @bDepAsset = 0 SET @nLessN = @nLessN + @nAdd + @nTrf + @nAdj
                IF @bThreshold = 1
                BEGIN
                    IF @k < @nPeriod AND @nBalQ = 0 AND @nBalN = 0
                    BEGIN
                        SET @nBaseQ = 0.0
                        SET @nBaseN = 0.0
                    END
                    ELSE
                    BEGIN
                        SET @nBaseN = @nBalQ + @nBalN - @nThreshold - @nLessQ - @nLessN
                        IF @nBaseN < 0 SET @nBaseN = 0.0
                        SET @nBaseQ = @nThreshold
                    END
                END
                ELSE
                BEGIN
                    SET @nBaseQ = @nBalQ - @nLessQ
                    SET @nBaseN = @nBalN - @nLessN
                END
                IF @k = @nPeriod
                BEGIN
                    SET @nCurQ = @nBaseQ * @nRate
                    SET @nCurN = @nBaseN * @nRate
                    IF @sYearType <> 'YEAR'
                    BEGIN
                        SET @nCurQ = @nCurQ / @nPeriods
                        SET @nCurN = @nCurN / @nPeriods
                    END
                END
                ELSE
                BEGIN
                    SET @nCumQ = @nCumQ + @nBaseQ * @nRate / @nPeriods
                    SET @nCumN = @nCumN + @nBaseN * @nRate / @nPeriods
                END
                SET @k = @k + 1
            END

            IF @IsYTD = 1
            BEGIN
                SET @nChargeQ = ROUND(@nCurQ + @nCumQ, 0)
                SET @nChargeN = ROUND(@nCurN + @nCumN, 0)
            END
            ELSE
            BEGIN
                SET @nChargeQ = ROUND(@nCurQ + @nCumQ, 0) - ROUND(@nCumQ, 0)
                SET @nChargeN = ROUND(@nCurN + @nCumN, 0) - ROUND(@nCumN, 0)
            END

            -- Cap: cost carried forward less the accumulated depreciation held without this charge.
            -- (@nBalQ and @nBalN still hold this period's cost carried forward.)
            EXEC Movement_AR_Trx_ComputationDepreciation_Select @sYear, @sPeriod, @sCompany, @nItem, 'QUALIFYING', 'AP',
                 @nHA OUTPUT, @nBF OUTPUT, @nAdd OUTPUT, @nHP OUTPUT, @nTrf OUTPUT, @nDisp OUTPUT, @nAdj OUTPUT
            SET @nHeldQ = @nHA + @nBF + @nTrf + @nDisp + @nAdj
            EXEC Movement_AR_Trx_ComputationDepreciation_Select @sYear, @sPeriod, @sCompany, @nItem, 'NONQUALIFYING', 'AP',
                 @nHA OUTPUT, @nBF OUTPUT, @nAdd OUTPUT, @nHP OUTPUT, @nTrf OUTPUT, @nDisp OUTPUT, @nAdj OUTPUT
            SET @nHeldN = @nHA + @nBF + @nTrf + @nDisp + @nAdj
            SET @nLimit = @nBalQ - @nHeldQ
            IF @bNBV = 1 AND @sNBVType = 'QUALIFYING' SET @nLimit = @nLimit - @nNBV
            IF @nChargeQ > @nLimit SET @nChargeQ = @nLimit
            IF @nChargeQ < 0 SET @nChargeQ = 0.0
            SET @nLimit = @nBalN - @nHeldN
            IF @bNBV = 1 AND @sNBVType = 'NONQUALIFYING' SET @nLimit = @nLimit - @nNBV
            IF @nChargeN > @nLimit SET @nChargeN = @nLimit
            IF @nChargeN < 0 SET @nChargeN = 0.0

            IF @IsRptData = 1
            BEGIN
                INSERT INTO @result (Fin_AR_Item_Code, DataType, Charge) VALUES (@nItem, 'QUALIFYING', @nChargeQ)
                INSERT INTO @result (Fin_AR_Item_Code, DataType, Charge) VALUES (@nItem, 'NONQUALIFYING', @nChargeN)
            END
            ELSE
            BEGIN
                SET @nEntry = NULL
                SELECT @nEntry = Fin_AR_Entry_Code FROM Trx_AR_Entry_Main
                WHERE CompanyID = @nCompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = @nPeriod AND Fin_AR_Item_Code = @nItem
                IF @nEntry IS NULL
                BEGIN
                    INSERT INTO Trx_AR_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code)
                    VALUES (@nCompanyID, @sYear, @sPeriod, @nItem)
                    SET @nEntry = SCOPE_IDENTITY()
                END
                -- The four rows an entry holds (cost and accumulated depreciation, each side).
                IF NOT EXISTS (SELECT 1 FROM Trx_AR_Entry_Detail WHERE Fin_AR_Entry_Code = @nEntry AND DataType = 'QUALIFYING' AND CodeType = 'AP')
                    INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment)
                    VALUES (@nEntry, 'QUALIFYING', 'AP', 0.0, 0.0, 0.0)
                IF NOT EXISTS (SELECT 1 FROM Trx_AR_Entry_Detail WHERE Fin_AR_Entry_Code = @nEntry AND DataType = 'NONQUALIFYING' AND CodeType = 'AP')
                    INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment)
                    VALUES (@nEntry, 'NONQUALIFYING', 'AP', 0.0, 0.0, 0.0)
                IF NOT EXISTS (SELECT 1 FROM Trx_AR_Entry_Detail WHERE Fin_AR_Entry_Code = @nEntry AND DataType = 'QUALIFYING' AND CodeType = 'CSR')
                    INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment)
                    VALUES (@nEntry, 'QUALIFYING', 'CSR', 0.0, 0.0, 0.0)
                IF NOT EXISTS (SELECT 1 FROM Trx_AR_Entry_Detail WHERE Fin_AR_Entry_Code = @nEntry AND DataType = 'NONQUALIFYING' AND CodeType = 'CSR')
                    INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment)
                    VALUES (@nEntry, 'NONQUALIFYING', 'CSR', 0.0, 0.0, 0.0)
                UPDATE Trx_AR_Entry_Detail SET Addition = @nChargeQ WHERE Fin_AR_Entry_Code = @nEntry AND DataType = 'QUALIFYING' AND CodeType = 'AP'
                UPDATE Trx_AR_Entry_Detail SET Addition = @nChargeN WHERE Fin_AR_Entry_Code = @nEntry AND DataType = 'NONQUALIFYING' AND CodeType = 'AP'
            END
        END
    END

    IF @IsRptData = 1
        SELECT Fin_AR_Item_Code, DataType, Charge FROM @result ORDER BY Fin_AR_Item_Code, DataType
END
