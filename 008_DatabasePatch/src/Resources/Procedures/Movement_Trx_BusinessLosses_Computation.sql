-- The movement of the business losses in a company's period: balance brought forward, the losses left
-- after the period's adjusted income absorbed them, the period's new adjusted loss, and the balance
-- carried forward (the two together). The figures are those of the Business Losses screen's
-- computation, which this calls. The patch runs this script on its own (no create step), so it replaces
-- the procedure whole.
CREATE OR ALTER PROCEDURE Movement_Trx_BusinessLosses_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nAggregate numeric(22, 7) OUTPUT,
    @nChargeable numeric(22, 7) OUTPUT,
    @nBalanceBF numeric(22, 7) OUTPUT,
    @nBalanceCF numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sAggregate nvarchar(25)
    DECLARE @sChargeable nvarchar(25)
    DECLARE @sBalanceBF nvarchar(25)
    EXEC Finproc_Trx_BusinessLosses_Computation @sCompanyID, @sYear, @sPeriod, @sAggregate OUTPUT, @sChargeable OUTPUT, @sBalanceBF OUTPUT
    SET @nAggregate = CAST(ISNULL(@sAggregate, '0') AS numeric(22, 7))
    SET @nChargeable = CAST(ISNULL(@sChargeable, '0') AS numeric(22, 7))
    SET @nBalanceBF = CAST(ISNULL(@sBalanceBF, '0') AS numeric(22, 7))
    SET @nBalanceCF = @nAggregate + @nChargeable
END
