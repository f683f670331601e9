-- Adds the header of one equity-component entry of an asset item (Trx_AR_EquityComponents_Main); the new row's code goes back to the caller,
-- which then adds the detail rows under it.
ALTER PROCEDURE Finproc_Trx_AR_EquityComponents_MainInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @PreviousYearTaxRate numeric(22, 7),
    @CurrentYearTaxRate numeric(22, 7),
    @LessIncomeComponent numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_EquityComponents_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, PreviousYearTaxRate, CurrentYearTaxRate, LessIncomeComponent)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @PreviousYearTaxRate, @CurrentYearTaxRate, @LessIncomeComponent)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
