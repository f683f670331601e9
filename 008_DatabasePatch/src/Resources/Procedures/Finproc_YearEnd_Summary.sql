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

UPDATE M_CompanyProfile SET CurrentYear = @NewFiscalYear WHERE CompanyID = @iCompanyID')
