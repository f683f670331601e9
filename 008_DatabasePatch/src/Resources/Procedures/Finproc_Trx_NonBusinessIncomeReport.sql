-- Lists the Non-Business Income entries of a company's year by account up to the period asked for (all when it is empty),
-- optionally from/to an account description: the base database's report procedure Finproc_Rpt_NonBusinessIncome gives them. The patch
-- runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_NonBusinessIncomeReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_NonBusinessIncomeReport
EXEC('CREATE PROCEDURE Finproc_Trx_NonBusinessIncomeReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sFromItemDesc nvarchar(100) = '''',
    @sToItemDesc nvarchar(100) = ''''
AS
EXEC Finproc_Rpt_NonBusinessIncome @sYear, @sPeriod, @sCompanyID, @sFromItemDesc, @sToItemDesc')
