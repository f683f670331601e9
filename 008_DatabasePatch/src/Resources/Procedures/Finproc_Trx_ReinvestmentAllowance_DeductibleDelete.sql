-- Removes the reinvestment allowance recognised as deferred tax assets of one period (Trx_ReinvestmentAllowance_Deductible).
ALTER PROCEDURE Finproc_Trx_ReinvestmentAllowance_DeductibleDelete
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_ReinvestmentAllowance_Deductible WHERE CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = @FiscalMonth
END
