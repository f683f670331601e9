-- The tax written-down value (@sResBF: residual expenditure) and qualifying expenditure (@sQlyBF) of a
-- CA item at its disposal in a period, which the disposal screen sets against the proceeds for the
-- balancing allowance or charge.
-- Rule: what the item brings into the period (Finproc_Trx_AR_CAEntry_BFRetrieve: the previous year's
-- closing rows and the year's earlier periods, the residual less the allowances claimed in them) plus
-- the period's own capital-allowance entries, hire-purchase instalments and transfers in and out; no
-- annual allowance is given for the period of disposal, the year's initial allowance is given back with
-- the disposal (unless the AR profile's ClaimIADispose keeps it: then the IA of the disposal's own period,
-- on its additions and instalments, comes off too), and disposals are not taken off.
ALTER PROCEDURE Finproc_Trx_AR_Disposal_ValidatedCARetrieve
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sMonth nvarchar(20),
    @Fin_AR_CAItem_Code int,
    @sTransactionType nvarchar(20),
    @sResBF float OUTPUT,
    @sQlyBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nPeriod int
    DECLARE @fAA float
    DECLARE @fIA float
    DECLARE @nQly numeric(22, 7)
    DECLARE @nRes numeric(22, 7)
    DECLARE @nAmt numeric(22, 7)
    DECLARE @nAdd numeric(22, 7)
    DECLARE @bClaimIADispose bit

    SET @nCompanyID = CAST(@sCompanyID AS int)
    SET @nPeriod = CAST(@sMonth AS int)
    EXEC Finproc_Trx_AR_CAEntry_BFRetrieve @sCompanyID, @sYear, @sMonth, @Fin_AR_CAItem_Code, @sTransactionType,
         @sResBF OUTPUT, @sQlyBF OUTPUT, @fAA OUTPUT, @fIA OUTPUT

    -- The period's own entries (QUALIFYING: expenditure, NONQUALIFYING: residual) and instalments.
    SELECT @nQly = ISNULL(SUM(ISNULL(B.HistoricalAdjustment, 0) + ISNULL(B.Addition, 0) + ISNULL(B.AdjImpairment, 0)), 0.0),
           @nAdd = ISNULL(SUM(ISNULL(B.Addition, 0)), 0.0)
    FROM Trx_AR_CAEntry_Main A INNER JOIN Trx_AR_CAEntry_Detail B ON A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code AND A.FiscalYear = @sYear
      AND CAST(A.FiscalMonth AS int) = @nPeriod AND B.DataType = 'QUALIFYING'
    SELECT @nRes = ISNULL(SUM(ISNULL(B.HistoricalAdjustment, 0) + ISNULL(B.Addition, 0) + ISNULL(B.AdjImpairment, 0)), 0.0)
    FROM Trx_AR_CAEntry_Main A INNER JOIN Trx_AR_CAEntry_Detail B ON A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code AND A.FiscalYear = @sYear
      AND CAST(A.FiscalMonth AS int) = @nPeriod AND B.DataType = 'NONQUALIFYING'
    SELECT @nAmt = ISNULL(SUM(ISNULL(B.PrincipleAmt, 0)), 0.0)
    FROM Trx_AR_HPEntry_Main A INNER JOIN Trx_AR_HPEntry_Detail B ON A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code AND A.FiscalYear = @sYear
      AND CAST(A.FiscalMonth AS int) = @nPeriod AND B.DataType = 'QUALIFYING'
    SET @nQly = @nQly + @nAmt
    SET @nRes = @nRes + @nAmt
    SET @nAdd = @nAdd + @nAmt
    -- The period's transfers: into the item added, out of it taken off.
    SELECT @nAmt = ISNULL(SUM(CASE WHEN A.Fin_To_AR_CAItem_Code = @Fin_AR_CAItem_Code THEN ISNULL(B.CVAmt, 0) ELSE 0.0 - ISNULL(B.CVAmt, 0) END), 0.0)
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
    WHERE A.CompanyID = @nCompanyID AND (A.Fin_To_AR_CAItem_Code = @Fin_AR_CAItem_Code OR A.Fin_From_AR_CAItem_Code = @Fin_AR_CAItem_Code)
      AND A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod AND B.DataType = 'QUALIFYING'
    SET @nQly = @nQly + @nAmt
    SELECT @nAmt = ISNULL(SUM(CASE WHEN A.Fin_To_AR_CAItem_Code = @Fin_AR_CAItem_Code THEN ISNULL(B.ResidualAmt, 0) ELSE 0.0 - ISNULL(B.ResidualAmt, 0) END), 0.0)
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
    WHERE A.CompanyID = @nCompanyID AND (A.Fin_To_AR_CAItem_Code = @Fin_AR_CAItem_Code OR A.Fin_From_AR_CAItem_Code = @Fin_AR_CAItem_Code)
      AND A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod AND B.DataType = 'QUALIFYING'
    SET @nRes = @nRes + @nAmt

    -- The disposal gives back the year's initial allowance unless the AR profile keeps it; kept, the IA of
    -- the period itself (as Finproc_Trx_AR_CAEntry_BFRetrieve claims it for a period) comes off as well.
    SELECT @bClaimIADispose = ISNULL(ClaimIADispose, 0) FROM M_AR_Profile WHERE CompanyID = @nCompanyID
    IF @sTransactionType <> 'YEAR' AND ISNULL(@bClaimIADispose, 0) = 0 SET @nRes = @nRes + @fIA
    IF ISNULL(@bClaimIADispose, 0) = 1
        SELECT @nRes = @nRes - ROUND(ISNULL(B.InitialAllowanceRate, 0) / 100.0 * @nAdd, 0)
        FROM M_AR_CAItem A INNER JOIN M_AR_RateOfCapitalAllowance B ON A.Fin_Class_Code = B.Fin_Class_Code WHERE A.Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code

    SET @sQlyBF = @sQlyBF + @nQly
    SET @sResBF = @sResBF + @nRes
END
