-- Removes the investment tax allowance recognised as deferred tax assets of one period (Trx_InvestmentTaxAllowance_Deductible).
ALTER PROCEDURE Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_InvestmentTaxAllowance_Deductible WHERE CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = @FiscalMonth
END
