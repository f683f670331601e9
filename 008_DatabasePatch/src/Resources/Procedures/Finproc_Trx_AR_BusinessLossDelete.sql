-- Removes both business loss rows (loss and forfeited) of a period and business source.
ALTER PROCEDURE Finproc_Trx_AR_BusinessLossDelete
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_BusinessLoss
     WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = CAST(@FiscalMonth AS int)
       AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
END
