IF OBJECT_ID('Finproc_ClearTrxData') IS NOT NULL
    DROP PROCEDURE Finproc_ClearTrxData
EXEC('CREATE PROCEDURE Finproc_ClearTrxData
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20)
AS
DECLARE @iCompanyID int
SET @iCompanyID = CAST(@CompanyID AS int)
-- Clears a company''s asset-register transactions of one fiscal year: the detail rows through
-- their main rows, then the main rows and the yearly tables.
DELETE D FROM Trx_AR_Entry_Detail D INNER JOIN Trx_AR_Entry_Main M ON D.Fin_AR_Entry_Code = M.Fin_AR_Entry_Code WHERE M.CompanyID = @iCompanyID AND M.FiscalYear = @FiscalYear
DELETE D FROM Trx_AR_CAEntry_Detail D INNER JOIN Trx_AR_CAEntry_Main M ON D.Fin_AR_CAEntry_Code = M.Fin_AR_CAEntry_Code WHERE M.CompanyID = @iCompanyID AND M.FiscalYear = @FiscalYear
DELETE D FROM Trx_AR_Transfer_Detail D INNER JOIN Trx_AR_Transfer_Main M ON D.Fin_AR_Trsf_Code = M.Fin_AR_Trsf_Code WHERE M.CompanyID = @iCompanyID AND M.FiscalYear = @FiscalYear
DELETE D FROM Trx_AR_Disposal_Detail D INNER JOIN Trx_AR_Disposal_Main M ON D.Fin_AR_Disposal_Code = M.Fin_AR_Disposal_Code WHERE M.CompanyID = @iCompanyID AND M.FiscalYear = @FiscalYear
DELETE D FROM Trx_AR_HPEntry_Detail D INNER JOIN Trx_AR_HPEntry_Main M ON D.Fin_AR_HPEntry_Code = M.Fin_AR_HPEntry_Code WHERE M.CompanyID = @iCompanyID AND M.FiscalYear = @FiscalYear
DELETE FROM Trx_AR_Entry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_CAEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_Transfer_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_Disposal_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_HPEntry_Main WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_PLBeforeTax WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_NonDeductableExpensesTD WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_UtilisationCA WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_BusinessLoss WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_TBImport WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_PaymentCurrentTax WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear
DELETE FROM Trx_AR_UnderOverProvCurrentTax WHERE CompanyID = @iCompanyID AND FiscalYear = @FiscalYear')
