-- Adds the header of one capital-allowance entry of a CA item in a period (Trx_AR_CAEntry_Main); the new row's code goes back to the caller,
-- which then adds the detail rows under it.
ALTER PROCEDURE Finproc_Trx_AR_CAEntry_MainInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_CAItem_Code int,
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_CAEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_CAItem_Code)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_CAItem_Code)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
