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
-- the new year''s tax rates, the capital allowance rates carried to it, and the company''s current
-- year moved on. The current tax balance is not written into the new year: the current tax screen and
-- report bring the closed year''s closing balance forward themselves.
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
-- computation bring forward into the next year (its period 1 in a monthly company). A second run replaces them.
DELETE FROM Trx_AR_DeferredIncomeTD WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_DeferredIncomeTD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_DeferredIncomeTD A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_DeferredIncomeTD B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
DELETE FROM Trx_AR_NonDeductableExpensesTD WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_NonDeductableExpensesTD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_NonDeductableExpensesTD A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_NonDeductableExpensesTD B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
DELETE FROM Trx_AR_ExpenditureUnrealizedGain WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_ExpenditureUnrealizedGain (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, A.ClosingBalance
FROM Trx_AR_ExpenditureUnrealizedGain A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_ExpenditureUnrealizedGain B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)
DELETE FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = 99
INSERT INTO Trx_AR_NonBusinessIncome (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, IncomeCurrentYear, ClosingBalance)
SELECT A.CompanyID, A.FiscalYear, ''99'', A.Fin_AR_AccCode, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code, 0, 0, A.ClosingBalance
FROM Trx_AR_NonBusinessIncome A WHERE A.CompanyID = @iCompanyID AND A.FiscalYear = @FiscalYear
  AND CAST(A.FiscalMonth AS int) = (SELECT MAX(CAST(B.FiscalMonth AS int)) FROM Trx_AR_NonBusinessIncome B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear AND B.Fin_AR_AccCode = A.Fin_AR_AccCode AND B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
      AND B.Fin_AR_Location_Code = A.Fin_AR_Location_Code AND B.Fin_AR_Department_Code = A.Fin_AR_Department_Code)

UPDATE M_CompanyProfile SET CurrentYear = @NewFiscalYear WHERE CompanyID = @iCompanyID')
