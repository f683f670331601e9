-- Changes the header of one asset-register entry (additions and adjustments of an asset item in a period) (Trx_AR_Entry_Main); the caller has removed its detail rows
-- first and adds them again after this.
ALTER PROCEDURE Finproc_Trx_AR_Entry_MainUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @Fin_AR_Entry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_Entry_Main
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_AR_Item_Code = @Fin_AR_Item_Code
    WHERE Fin_AR_Entry_Code = @Fin_AR_Entry_Code
END
