-- The qualifying expenditure (@sQlyBF) and residual expenditure (@sResBF) a CA item holds in the year,
-- which the transfer screen moves to another CA item; the screen itself takes off what the period
-- already transfers out of the item.
-- Rule: the previous year's closing rows (period 99) plus every movement of the year (entries,
-- hire-purchase instalments, transfers in, disposals: Finproc_Trx_AR_CAEntry_BFRetrieve up to the year
-- end, by year) except transfers out; the year's allowances are not yet taken off (they are claimed by
-- whichever item holds the expenditure at the year end).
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
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @fAA float
    DECLARE @fIA float
    DECLARE @nQly numeric(22, 7)
    DECLARE @nRes numeric(22, 7)

    -- Period 99 comes after every period of the year; the year's own closing rows (period 99, once it is
    -- closed) are left out.
    EXEC Finproc_Trx_AR_CAEntry_BFRetrieve @sCompanyID, @sYear, '99', @Fin_AR_CAItem_Code, 'YEAR',
         @sResBF OUTPUT, @sQlyBF OUTPUT, @fAA OUTPUT, @fIA OUTPUT

    SELECT @sPrevYear = MAX(FiscalYear) FROM M_Period WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear < @sYear
    SELECT @nQly = ISNULL(SUM(ISNULL(B.CVAmt, 0)), 0.0), @nRes = ISNULL(SUM(ISNULL(B.ResidualAmt, 0)), 0.0)
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
    WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.Fin_From_AR_CAItem_Code = @Fin_AR_CAItem_Code AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR (A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) <> 99))
    SET @sQlyBF = @sQlyBF + @nQly
    SET @sResBF = @sResBF + @nRes
END
