CREATE OR ALTER PROCEDURE Finproc_Rpt_ComputationIncome
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1,
    @AdjustedIncome numeric(22, 7) = NULL OUTPUT,
    @ChargeableIncome numeric(22, 7) = NULL OUTPUT,
    @TaxCharge numeric(22, 7) = NULL OUTPUT
AS
-- Computation of chargeable income (old report): every business source together, as the current version computes it.
EXEC Finproc_Rpt_AR_ComputationIncome @sYear, @sPeriod, @sCompanyID, 0, @bReturnResult, @AdjustedIncome OUTPUT, @ChargeableIncome OUTPUT, @TaxCharge OUTPUT
