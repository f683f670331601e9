-- The movement of the business losses of one business source in a period: balance brought forward,
-- losses available, the part set off against the aggregate income (negative) and the balance carried
-- forward. The figures are those of the business-loss screen's computation, which this calls.
ALTER PROCEDURE Movement_AR_Trx_BusinessLosses_Computation
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAggregate numeric(22, 7) OUTPUT,
    @nChargeable numeric(22, 7) OUTPUT,
    @nBalanceBF numeric(22, 7) OUTPUT,
    @nBalanceCF numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    EXEC Finproc_Trx_AR_BusinessLosses_Computation @sYear, @sCompanyID, @sPeriod, @Fin_AR_BizSource_Code,
        @nAggregate OUTPUT, @nChargeable OUTPUT, @nBalanceBF OUTPUT
    SET @nBalanceCF = ISNULL(@nAggregate, 0) + ISNULL(@nChargeable, 0)
END
