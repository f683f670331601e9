-- Changes the header of one capital-allowance entry of a CA item in a period (Trx_AR_CAEntry_Main); the caller has removed its detail rows
-- first and adds them again after this.
ALTER PROCEDURE Finproc_Trx_AR_CAEntry_MainUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_CAItem_Code int,
    @Fin_AR_CAEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_CAEntry_Main
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code
    WHERE Fin_AR_CAEntry_Code = @Fin_AR_CAEntry_Code
END
