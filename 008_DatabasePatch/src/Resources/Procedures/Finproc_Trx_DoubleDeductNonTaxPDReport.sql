-- Lists the Double Deduction/Non-Taxable Income (permanent differences) entries of a company's year by account up to the period asked for (all when it is empty),
-- optionally from/to an account description. The patch runs this script on its own (no create step), so it
-- replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_DoubleDeductNonTaxPDReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_DoubleDeductNonTaxPDReport
EXEC('CREATE PROCEDURE Finproc_Trx_DoubleDeductNonTaxPDReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sFromItemDesc nvarchar(100) = '''',
    @sToItemDesc nvarchar(100) = ''''
AS
SELECT A.FiscalYear, A.FiscalMonth, A.AccCode, B.Description, ISNULL(A.Amount, 0) AS Amount
FROM Trx_DoubleDeductNonTaxPD A INNER JOIN M_AccCode B ON A.AccCode = B.AccCode
WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(A.FiscalMonth AS int) <= CAST(@sPeriod AS int))
  AND (ISNULL(@sFromItemDesc, '''') = '''' OR B.Description >= @sFromItemDesc)
  AND (ISNULL(@sToItemDesc, '''') = '''' OR B.Description <= @sToItemDesc)
ORDER BY B.Description, CAST(A.FiscalMonth AS int)')
