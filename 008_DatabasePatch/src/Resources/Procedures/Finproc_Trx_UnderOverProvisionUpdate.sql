-- Replaces the entry @TrxID of the Provision for Taxation / Payment/Recovery of Tax screens. The patch runs
-- this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_UnderOverProvisionUpdate') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_UnderOverProvisionUpdate
EXEC('CREATE PROCEDURE Finproc_Trx_UnderOverProvisionUpdate
    @TrxID int,
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @GroupType nvarchar(20),
    @Amount nvarchar(25),
    @Description nvarchar(100)
AS
UPDATE Trx_UnderOverProvision
SET FiscalYear = @FiscalYear, FiscalMonth = @FiscalMonth, GroupType = @GroupType,
    Amount = CAST(ISNULL(NULLIF(@Amount, ''''), ''0'') AS numeric(22, 7)), Description = @Description
WHERE TrxID = @TrxID AND CompanyID = CAST(@CompanyID AS int)')
