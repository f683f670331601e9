CREATE OR ALTER PROCEDURE Finproc_Rpt_CurrentTaxationLiabilities
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1,
    @ClosingBalance numeric(22, 7) = NULL OUTPUT
AS
-- Current taxation liabilities (old report): every business source together, as the current version computes them.
EXEC Finproc_Rpt_AR_CurrentTaxationLiabilities @sYear, @sPeriod, @sCompanyID, 0, @bReturnResult, @ClosingBalance OUTPUT
