IF OBJECT_ID('Finproc_YearEnd_Summary') IS NOT NULL
    DROP PROCEDURE Finproc_YearEnd_Summary
EXEC('CREATE PROCEDURE Finproc_YearEnd_Summary
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @NewFiscalYear nvarchar(20),
    @FromChargeableIncome float,
    @ToChargeableIncome float,
    @FromTaxRate float,
    @AboveChargeableIncome float,
    @AboveTaxRate float,
    @AverageTaxRate float,
    @RA float,
    @ITA float,
    @IAA float
AS
DECLARE @iCompanyID int
SET @iCompanyID = CAST(@CompanyID AS int)
-- Year end of @FiscalYear (clsYearEnd.ProcessYearEnd, after the new year''s periods are written):
-- the closed year''s closing rows (period 99), the new year''s tax rates, the capital allowance rates
-- carried to it, and the company''s current year moved on. The current tax balance is not written into the new year: the current tax screen and
-- report bring the closed year''s closing balance forward themselves.
-- The closed year''s closing rows (period 99) of the asset tables, which the screens and procedures of the
-- next year read as the balance brought forward: per item (per from / to item for transfers), DataType and
-- CodeType, the closed year''s movements together with the previous year''s period-99 rows, so the sums run
-- on from year to year. The capital-allowance entry''s residual row is also less the initial and annual
-- allowances the closed year gave the CA item (kept in YearEndAmt), as the Schedule of Capital Allowance
-- reckons them (none in the year of its disposal). A second run for the year replaces its rows.
DECLARE @sPrevYear nvarchar(20)
DECLARE @nCA int
DECLARE @nIA numeric(22, 7)
DECLARE @nAA numeric(22, 7)
DECLARE @al TABLE (CAItem int, Amt numeric(22, 7))
SELECT @sPrevYear = MAX(FiscalYear) FROM M_Period WHERE CompanyID = @iCompanyID AND FiscalYear < @FiscalYear

DELETE FROM Trx_AR_Entry_Detail WHERE Fin_AR_Entry_Code IN (SELECT Fin_AR_Entry_Code FROM Trx_AR_Entry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99)
DELETE FROM Trx_AR_Entry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
DELETE FROM Trx_AR_Transfer_Detail WHERE Fin_AR_Trsf_Code IN (SELECT Fin_AR_Trsf_Code FROM Trx_AR_Transfer_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99)
DELETE FROM Trx_AR_Transfer_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
DELETE FROM Trx_AR_Disposal_Detail WHERE Fin_AR_Disposal_Code IN (SELECT Fin_AR_Disposal_Code FROM Trx_AR_Disposal_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99)
DELETE FROM Trx_AR_Disposal_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
DELETE FROM Trx_AR_HPEntry_Detail WHERE Fin_AR_HPEntry_Code IN (SELECT Fin_AR_HPEntry_Code FROM Trx_AR_HPEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99)
DELETE FROM Trx_AR_HPEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
DELETE FROM Trx_AR_FLEntry_Detail WHERE Fin_AR_FLEntry_Code IN (SELECT Fin_AR_FLEntry_Code FROM Trx_AR_FLEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99)
DELETE FROM Trx_AR_FLEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
DELETE FROM Trx_AR_FLPayment_Entry_Detail WHERE Fin_AR_FLPaymentEntry_Code IN (SELECT Fin_AR_FLPaymentEntry_Code FROM Trx_AR_FLPayment_Entry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99)
DELETE FROM Trx_AR_FLPayment_Entry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
DELETE FROM Trx_AR_CAEntry_Detail WHERE Fin_AR_CAEntry_Code IN (SELECT Fin_AR_CAEntry_Code FROM Trx_AR_CAEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99)
DELETE FROM Trx_AR_CAEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99

-- The allowances of the closed year, per CA item, as its Schedule of Capital Allowance to the year end
-- gives them (period 99 is no period of the year: the schedule runs to the last period''s end).
SELECT @nCA = MIN(Fin_AR_CAItem_Code) FROM M_AR_CAItem WHERE CompanyID = @iCompanyID
WHILE @nCA IS NOT NULL
BEGIN
    EXEC Finproc_Rpt_AR_ScheduleCapitalAllowances_V2 @FiscalYear, ''99'', @CompanyID, @nCA, ''9999999999'', ''9999999999'', ''9999999999'', ''9999999999'',
        0, @nIA OUTPUT, @nAA OUTPUT
    IF ISNULL(@nAA, 0) + ISNULL(@nIA, 0) <> 0
        INSERT INTO @al (CAItem, Amt) VALUES (@nCA, ISNULL(@nAA, 0) + ISNULL(@nIA, 0))
    SELECT @nCA = MIN(Fin_AR_CAItem_Code) FROM M_AR_CAItem WHERE CompanyID = @iCompanyID AND Fin_AR_CAItem_Code > @nCA
END

INSERT INTO Trx_AR_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code)
SELECT DISTINCT @iCompanyID, @FiscalYear, ''99'', Fin_AR_Item_Code FROM Trx_AR_Entry_Main
WHERE CompanyID = @iCompanyID AND ((FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) <> 99) OR (FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99))
INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment)
SELECT N.Fin_AR_Entry_Code, B.DataType, B.CodeType, SUM(ISNULL(B.HistoricalAdjustment, 0)), SUM(ISNULL(B.Addition, 0)), SUM(ISNULL(B.AdjImpairment, 0))
FROM Trx_AR_Entry_Main N INNER JOIN Trx_AR_Entry_Main A ON A.CompanyID = N.CompanyID AND A.Fin_AR_Item_Code = N.Fin_AR_Item_Code
     INNER JOIN Trx_AR_Entry_Detail B ON A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND ((A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) <> 99) OR (A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99))
GROUP BY N.Fin_AR_Entry_Code, B.DataType, B.CodeType

INSERT INTO Trx_AR_Transfer_Main (CompanyID, FiscalYear, FiscalMonth, Fin_From_AR_Item_Code, Fin_To_AR_Item_Code, Fin_From_AR_CAItem_Code, Fin_To_AR_CAItem_Code)
SELECT DISTINCT @iCompanyID, @FiscalYear, ''99'', Fin_From_AR_Item_Code, Fin_To_AR_Item_Code, Fin_From_AR_CAItem_Code, Fin_To_AR_CAItem_Code FROM Trx_AR_Transfer_Main
WHERE CompanyID = @iCompanyID AND ((FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) <> 99) OR (FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99))
INSERT INTO Trx_AR_Transfer_Detail (Fin_AR_Trsf_Code, DataType, CVAmt, APAmt, ResidualAmt)
SELECT N.Fin_AR_Trsf_Code, B.DataType, SUM(ISNULL(B.CVAmt, 0)), SUM(ISNULL(B.APAmt, 0)), SUM(ISNULL(B.ResidualAmt, 0))
FROM Trx_AR_Transfer_Main N INNER JOIN Trx_AR_Transfer_Main A ON A.CompanyID = N.CompanyID
         AND ISNULL(A.Fin_From_AR_Item_Code, 0) = ISNULL(N.Fin_From_AR_Item_Code, 0) AND ISNULL(A.Fin_To_AR_Item_Code, 0) = ISNULL(N.Fin_To_AR_Item_Code, 0)
         AND ISNULL(A.Fin_From_AR_CAItem_Code, 0) = ISNULL(N.Fin_From_AR_CAItem_Code, 0) AND ISNULL(A.Fin_To_AR_CAItem_Code, 0) = ISNULL(N.Fin_To_AR_CAItem_Code, 0)
     INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND ((A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) <> 99) OR (A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99))
GROUP BY N.Fin_AR_Trsf_Code, B.DataType

INSERT INTO Trx_AR_Disposal_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, Fin_AR_CAItem_Code)
SELECT DISTINCT @iCompanyID, @FiscalYear, ''99'', Fin_AR_Item_Code, Fin_AR_CAItem_Code FROM Trx_AR_Disposal_Main
WHERE CompanyID = @iCompanyID AND ((FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) <> 99) OR (FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99))
INSERT INTO Trx_AR_Disposal_Detail (Fin_AR_Disposal_Code, DataType, DisposalProceed, Cost, AccumulatedDepreciation, TWDV, NotionAllowance, FLCreditor)
SELECT N.Fin_AR_Disposal_Code, B.DataType, SUM(ISNULL(B.DisposalProceed, 0)), SUM(ISNULL(B.Cost, 0)), SUM(ISNULL(B.AccumulatedDepreciation, 0)),
       SUM(ISNULL(B.TWDV, 0)), SUM(ISNULL(B.NotionAllowance, 0)), SUM(ISNULL(B.FLCreditor, 0))
FROM Trx_AR_Disposal_Main N INNER JOIN Trx_AR_Disposal_Main A ON A.CompanyID = N.CompanyID
         AND ISNULL(A.Fin_AR_Item_Code, 0) = ISNULL(N.Fin_AR_Item_Code, 0) AND ISNULL(A.Fin_AR_CAItem_Code, 0) = ISNULL(N.Fin_AR_CAItem_Code, 0)
     INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND ((A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) <> 99) OR (A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99))
GROUP BY N.Fin_AR_Disposal_Code, B.DataType

INSERT INTO Trx_AR_HPEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_CAItem_Code)
SELECT DISTINCT @iCompanyID, @FiscalYear, ''99'', Fin_AR_CAItem_Code FROM Trx_AR_HPEntry_Main
WHERE CompanyID = @iCompanyID AND ((FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) <> 99) OR (FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99))
INSERT INTO Trx_AR_HPEntry_Detail (Fin_AR_HPEntry_Code, DataType, PrincipleAmt, InterestSuspenceAmt)
SELECT N.Fin_AR_HPEntry_Code, B.DataType, SUM(ISNULL(B.PrincipleAmt, 0)), SUM(ISNULL(B.InterestSuspenceAmt, 0))
FROM Trx_AR_HPEntry_Main N INNER JOIN Trx_AR_HPEntry_Main A ON A.CompanyID = N.CompanyID AND A.Fin_AR_CAItem_Code = N.Fin_AR_CAItem_Code
     INNER JOIN Trx_AR_HPEntry_Detail B ON A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND ((A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) <> 99) OR (A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99))
GROUP BY N.Fin_AR_HPEntry_Code, B.DataType

INSERT INTO Trx_AR_FLEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code)
SELECT DISTINCT @iCompanyID, @FiscalYear, ''99'', Fin_AR_Item_Code FROM Trx_AR_FLEntry_Main
WHERE CompanyID = @iCompanyID AND ((FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) <> 99) OR (FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99))
INSERT INTO Trx_AR_FLEntry_Detail (Fin_AR_FLEntry_Code, DataType, CodeType, HistoricalAdjustment, Addition)
SELECT N.Fin_AR_FLEntry_Code, B.DataType, B.CodeType, SUM(ISNULL(B.HistoricalAdjustment, 0)), SUM(ISNULL(B.Addition, 0))
FROM Trx_AR_FLEntry_Main N INNER JOIN Trx_AR_FLEntry_Main A ON A.CompanyID = N.CompanyID AND A.Fin_AR_Item_Code = N.Fin_AR_Item_Code
     INNER JOIN Trx_AR_FLEntry_Detail B ON A.Fin_AR_FLEntry_Code = B.Fin_AR_FLEntry_Code
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND ((A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) <> 99) OR (A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99))
GROUP BY N.Fin_AR_FLEntry_Code, B.DataType, B.CodeType

INSERT INTO Trx_AR_FLPayment_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, TypeofPayment)
SELECT DISTINCT @iCompanyID, @FiscalYear, ''99'', Fin_AR_Item_Code, TypeofPayment FROM Trx_AR_FLPayment_Entry_Main
WHERE CompanyID = @iCompanyID AND ((FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) <> 99) OR (FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99))
INSERT INTO Trx_AR_FLPayment_Entry_Detail (Fin_AR_FLPaymentEntry_Code, DataType, Principle, Interest)
SELECT N.Fin_AR_FLPaymentEntry_Code, B.DataType, SUM(ISNULL(B.Principle, 0)), SUM(ISNULL(B.Interest, 0))
FROM Trx_AR_FLPayment_Entry_Main N INNER JOIN Trx_AR_FLPayment_Entry_Main A ON A.CompanyID = N.CompanyID AND A.Fin_AR_Item_Code = N.Fin_AR_Item_Code
         AND ISNULL(A.TypeofPayment, '''') = ISNULL(N.TypeofPayment, '''')
     INNER JOIN Trx_AR_FLPayment_Entry_Detail B ON A.Fin_AR_FLPaymentEntry_Code = B.Fin_AR_FLPaymentEntry_Code
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND ((A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) <> 99) OR (A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99))
GROUP BY N.Fin_AR_FLPaymentEntry_Code, B.DataType

INSERT INTO Trx_AR_CAEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_CAItem_Code)
SELECT DISTINCT @iCompanyID, @FiscalYear, ''99'', Fin_AR_CAItem_Code FROM Trx_AR_CAEntry_Main
WHERE CompanyID = @iCompanyID AND ((FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) <> 99) OR (FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99))
INSERT INTO Trx_AR_CAEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_CAItem_Code)
SELECT @iCompanyID, @FiscalYear, ''99'', L.CAItem FROM @al L
WHERE NOT EXISTS (SELECT 1 FROM Trx_AR_CAEntry_Main N WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99 AND N.Fin_AR_CAItem_Code = L.CAItem)
INSERT INTO Trx_AR_CAEntry_Detail (Fin_AR_CAEntry_Code, DataType, HistoricalAdjustment, Addition, AdjImpairment, YearEndAmt)
SELECT N.Fin_AR_CAEntry_Code, B.DataType, SUM(ISNULL(B.HistoricalAdjustment, 0)), SUM(ISNULL(B.Addition, 0)), SUM(ISNULL(B.AdjImpairment, 0)), SUM(ISNULL(B.YearEndAmt, 0))
FROM Trx_AR_CAEntry_Main N INNER JOIN Trx_AR_CAEntry_Main A ON A.CompanyID = N.CompanyID AND A.Fin_AR_CAItem_Code = N.Fin_AR_CAItem_Code
     INNER JOIN Trx_AR_CAEntry_Detail B ON A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND ((A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) <> 99) OR (A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99))
GROUP BY N.Fin_AR_CAEntry_Code, B.DataType
INSERT INTO Trx_AR_CAEntry_Detail (Fin_AR_CAEntry_Code, DataType, HistoricalAdjustment, Addition, AdjImpairment, YearEndAmt)
SELECT N.Fin_AR_CAEntry_Code, ''NONQUALIFYING'', 0, 0, 0, 0 FROM Trx_AR_CAEntry_Main N INNER JOIN @al L ON N.Fin_AR_CAItem_Code = L.CAItem
WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99
  AND NOT EXISTS (SELECT 1 FROM Trx_AR_CAEntry_Detail B WHERE B.Fin_AR_CAEntry_Code = N.Fin_AR_CAEntry_Code AND B.DataType = ''NONQUALIFYING'')
UPDATE Trx_AR_CAEntry_Detail
SET AdjImpairment = ISNULL(AdjImpairment, 0) - (SELECT L.Amt FROM @al L INNER JOIN Trx_AR_CAEntry_Main N ON N.Fin_AR_CAItem_Code = L.CAItem WHERE N.Fin_AR_CAEntry_Code = Trx_AR_CAEntry_Detail.Fin_AR_CAEntry_Code),
    YearEndAmt = ISNULL(YearEndAmt, 0) + (SELECT L.Amt FROM @al L INNER JOIN Trx_AR_CAEntry_Main N ON N.Fin_AR_CAItem_Code = L.CAItem WHERE N.Fin_AR_CAEntry_Code = Trx_AR_CAEntry_Detail.Fin_AR_CAEntry_Code)
WHERE DataType = ''NONQUALIFYING'' AND Fin_AR_CAEntry_Code IN (SELECT N.Fin_AR_CAEntry_Code FROM Trx_AR_CAEntry_Main N INNER JOIN @al L ON N.Fin_AR_CAItem_Code = L.CAItem
    WHERE N.CompanyID = @iCompanyID AND N.FiscalYear = @FiscalYear AND CAST(N.FiscalMonth AS int) = 99)

DELETE FROM M_TaxRate WHERE CompanyID = @iCompanyID AND FiscalYear = @NewFiscalYear
INSERT INTO M_TaxRate (CompanyID, FiscalYear, FromChargeableIncome, ToChargeableIncome, FromTaxRate, AboveChargeableIncome, AboveTaxRate, AverageTaxRate, RA, ITA, IAA)
VALUES (@iCompanyID, @NewFiscalYear, @FromChargeableIncome, @ToChargeableIncome, @FromTaxRate, @AboveChargeableIncome, @AboveTaxRate, @AverageTaxRate, @RA, @ITA, @IAA)

INSERT INTO Trx_AR_RateOfCapitalAllowance (AnnualAllowanceRate, CompanyID, Fin_AR_CAItem_Code, FiscalYear, InitialAllowanceRate)
SELECT A.AnnualAllowanceRate, A.CompanyID, A.Fin_AR_CAItem_Code, @NewFiscalYear, A.InitialAllowanceRate
FROM Trx_AR_RateOfCapitalAllowance A
WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND NOT EXISTS (SELECT 1 FROM Trx_AR_RateOfCapitalAllowance B WHERE B.CompanyID = A.CompanyID AND B.Fin_AR_CAItem_Code = A.Fin_AR_CAItem_Code AND B.FiscalYear = @NewFiscalYear)

-- The timing differences and the non-business income: per account, business source, location and department,
-- the closing balance of the year''s last row becomes the year''s period-99 row, which the screens and the
-- computation bring forward into the next year (its period 1 in a monthly company); one with no row in the
-- year carries the year before''s period-99 balance on. A second run replaces them.
DELETE FROM Trx_AR_DeferredIncomeTD WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_DeferredIncomeTD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_DeferredIncomeTD A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_DeferredIncomeTD B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
INSERT INTO Trx_AR_DeferredIncomeTD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, @FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_DeferredIncomeTD A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99
  AND NOT EXISTS (SELECT 1 FROM Trx_AR_DeferredIncomeTD B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = @FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
DELETE FROM Trx_AR_NonDeductableExpensesTD WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_NonDeductableExpensesTD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_NonDeductableExpensesTD A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_NonDeductableExpensesTD B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
INSERT INTO Trx_AR_NonDeductableExpensesTD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, @FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_NonDeductableExpensesTD A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99
  AND NOT EXISTS (SELECT 1 FROM Trx_AR_NonDeductableExpensesTD B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = @FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
DELETE FROM Trx_AR_ExpenditureUnrealizedGain WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_ExpenditureUnrealizedGain (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_ExpenditureUnrealizedGain A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_ExpenditureUnrealizedGain B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
INSERT INTO Trx_AR_ExpenditureUnrealizedGain (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, @FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_ExpenditureUnrealizedGain A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99
  AND NOT EXISTS (SELECT 1 FROM Trx_AR_ExpenditureUnrealizedGain B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = @FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
DELETE FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_NonBusinessIncome (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, IncomeCurrentYear, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, 0, A.ClosingBalance
FROM Trx_AR_NonBusinessIncome A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_NonBusinessIncome B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
INSERT INTO Trx_AR_NonBusinessIncome (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, IncomeCurrentYear, ClosingBalance)
SELECT A.CompanyID, @FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, 0, A.ClosingBalance
FROM Trx_AR_NonBusinessIncome A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99
  AND NOT EXISTS (SELECT 1 FROM Trx_AR_NonBusinessIncome B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = @FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)

UPDATE M_CompanyProfile SET CurrentYear = @NewFiscalYear WHERE CompanyID = @iCompanyID')
