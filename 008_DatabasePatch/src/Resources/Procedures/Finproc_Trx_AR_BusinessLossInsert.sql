-- Adds one business loss row (Code BUSINESSLOSSESS: historical adjustment, BUSSINESSFORFEITED: forfeited) of a period and business source, numbered after the last.
ALTER PROCEDURE Finproc_Trx_AR_BusinessLossInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Amount numeric(22, 7),
    @Code nvarchar(20),
    @Fin_AR_BusinessLoss_Code int = NULL
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT @Fin_AR_BusinessLoss_Code = ISNULL(MAX(Fin_AR_BusinessLoss_Code), 0) + 1 FROM Trx_AR_BusinessLoss
    INSERT INTO Trx_AR_BusinessLoss (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Amount, Code, Fin_AR_BusinessLoss_Code)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @Amount, @Code, @Fin_AR_BusinessLoss_Code)
END
