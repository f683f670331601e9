-- Changes the business loss row with the given code.
ALTER PROCEDURE Finproc_Trx_AR_BusinessLossUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Amount numeric(22, 7),
    @Code nvarchar(20),
    @Fin_AR_BusinessLoss_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_BusinessLoss
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Amount = @Amount,
           Code = @Code
     WHERE Fin_AR_BusinessLoss_Code = @Fin_AR_BusinessLoss_Code
END
