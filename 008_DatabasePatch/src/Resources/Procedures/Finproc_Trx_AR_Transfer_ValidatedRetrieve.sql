-- The qualifying expenditure (@sQlyBF) and residual expenditure (@sResBF) a CA item holds in the year,
-- which the transfer screen moves to another CA item; the screen itself adds back what the period
-- already transfers between the same two items (the record being edited).
-- Rule: the previous year's closing rows (period 99) plus every movement of the year (entries,
-- hire-purchase instalments, transfers in, disposals: Finproc_Trx_AR_CAEntry_BFRetrieve up to the year
-- end, by year), net of every transfer out, the previous year's and this year's; the year's allowances
-- are not yet taken off (they are claimed by whichever item holds the expenditure at the year end).
ALTER PROCEDURE Finproc_Trx_AR_Transfer_ValidatedRetrieve
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @Fin_AR_CAItem_Code int,
    @sTransactionType nvarchar(20),
    @sResBF float OUTPUT,
    @sQlyBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @fAA float
    DECLARE @fIA float

    -- Period 99 comes after every period of the year; the year's own closing rows (period 99, once it is
    -- closed) are left out.
    EXEC Finproc_Trx_AR_CAEntry_BFRetrieve @sCompanyID, @sYear, '99', @Fin_AR_CAItem_Code, 'YEAR',
         @sResBF OUTPUT, @sQlyBF OUTPUT, @fAA OUTPUT, @fIA OUTPUT
END
