-- The movement of the current tax liability / asset of one business source in a period: balance
-- brought forward, the opening adjustment entered for the period, the provision on the chargeable
-- income, tax at source, payments / recoveries, under / over provision and the balance carried
-- forward. The figures are those of the current-tax screen's computation, which this calls.
ALTER PROCEDURE Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nCurrentProvision numeric(22, 7) OUTPUT,
    @nTaxAtSource numeric(22, 7) OUTPUT,
    @nPaymentRecovery numeric(22, 7) OUTPUT,
    @nUnderOver numeric(22, 7) OUTPUT,
    @nBalanceBF numeric(22, 7) OUTPUT,
    @nOpen numeric(22, 7) OUTPUT,
    @nBalanceCF numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    EXEC Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation @sYear, @sCompanyID, @sPeriod, @Fin_AR_BizSource_Code,
        @nCurrentProvision OUTPUT, @nTaxAtSource OUTPUT, @nPaymentRecovery OUTPUT, @nUnderOver OUTPUT, @nBalanceBF OUTPUT
    SELECT @nOpen = ISNULL(SUM(Amount), 0) FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open
    WHERE CompanyID = CAST(@sCompanyID AS int) AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
      AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @nBalanceCF = ISNULL(@nBalanceBF, 0) + @nOpen + ISNULL(@nCurrentProvision, 0) + ISNULL(@nTaxAtSource, 0)
        + ISNULL(@nPaymentRecovery, 0) + ISNULL(@nUnderOver, 0)
END
