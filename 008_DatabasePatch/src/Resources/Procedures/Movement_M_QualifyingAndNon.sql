-- Disposals of a sub-category in a period (Trx_BalancingAllowanceCharges) carried into its qualifying
-- and non-qualifying movement: the cost disposed of (CodeType CSR) and the accumulated depreciation
-- disposed of (CodeType AP), per DataType. The base database holds this procedure; the patch runs this
-- script on its own (no create step), so it replaces it whole.
CREATE OR ALTER PROCEDURE Movement_M_QualifyingAndNon
    @CompanyID nvarchar(20),
    @SubCategoryID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20)
AS
UPDATE M_QualifyingAndNon_Main
SET Disposal = ISNULL((SELECT SUM(CASE WHEN M_QualifyingAndNon_Main.CodeType = 'CSR' THEN ISNULL(D.Cost, 0) ELSE ISNULL(D.AccumulatedDepreciation, 0) END)
                       FROM Trx_BalanceAllowanceCharges_Details D
                       WHERE D.CompanyID = M_QualifyingAndNon_Main.CompanyID AND D.SubCategoryID = M_QualifyingAndNon_Main.SubCategoryID
                         AND D.FiscalYear = M_QualifyingAndNon_Main.FiscalYear AND D.FiscalMonth = M_QualifyingAndNon_Main.FiscalMonth
                         AND D.DataType = M_QualifyingAndNon_Main.DataType), 0)
WHERE CompanyID = CAST(@CompanyID AS int) AND SubCategoryID = CAST(@SubCategoryID AS int)
  AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth
