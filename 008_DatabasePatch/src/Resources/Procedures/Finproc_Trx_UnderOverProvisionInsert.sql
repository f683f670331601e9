-- Saves one entry of the Provision for Taxation (GroupType PROVISIONTAXATION) or Payment/Recovery of Tax
-- (GroupType PAYMENTRECOVERY) screen. TrxID is the table's own identity, so the @TrxID the screens send
-- (0 for a new entry) is not stored. The patch runs this script on its own (no create step), so it replaces
-- the procedure whole.
IF OBJECT_ID('Finproc_Trx_UnderOverProvisionInsert') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_UnderOverProvisionInsert
EXEC('CREATE PROCEDURE Finproc_Trx_UnderOverProvisionInsert
    @TrxID int,
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @GroupType nvarchar(20),
    @Amount nvarchar(25),
    @Description nvarchar(100)
AS
INSERT INTO Trx_UnderOverProvision (CompanyID, FiscalYear, FiscalMonth, GroupType, Amount, Description)
VALUES (CAST(@CompanyID AS int), @FiscalYear, @FiscalMonth, @GroupType,
    CAST(ISNULL(NULLIF(@Amount, ''''), ''0'') AS numeric(22, 7)), @Description)')
