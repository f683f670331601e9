-- The tax written down schedule of a period: for the qualifying expenditure (EXPENDITURE) and the
-- residual expenditure (RESIDUAL), the balance brought forward (the earlier years' balances as the Tax
-- Written Down screen brings them forward, Finproc_Trx_TaxWrittenDown_Computation, and the movements
-- of this year's earlier periods; the year-end rows, period 99, are left out as the screen leaves them
-- out), the period's historical adjustment, additions, disposals, initial and annual allowance, and the
-- balance carried forward (historical adjustments + additions - disposals - initial and annual
-- allowances). The patch runs this script on its own (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_TaxWrittenDown
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nQualiBF float
    DECLARE @nResidualBF float
    DECLARE @mv TABLE (DataType nvarchar(20), Cur int, HistoricalAdjustment numeric(22, 7), Additions numeric(22, 7), Disposal numeric(22, 7),
                       InitialAllowance numeric(22, 7), AnnualAllowance numeric(22, 7))
    EXEC Finproc_Trx_TaxWrittenDown_Computation @sYear, @sPeriod, @sCompanyID, @nQualiBF OUTPUT, @nResidualBF OUTPUT
    -- The earlier years' balances, as one movement each before this year's periods.
    INSERT INTO @mv (DataType, Cur, HistoricalAdjustment, Additions, Disposal, InitialAllowance, AnnualAllowance)
    VALUES ('EXPENDITURE', 0, ISNULL(@nQualiBF, 0), 0, 0, 0, 0)
    INSERT INTO @mv (DataType, Cur, HistoricalAdjustment, Additions, Disposal, InitialAllowance, AnnualAllowance)
    VALUES ('RESIDUAL', 0, ISNULL(@nResidualBF, 0), 0, 0, 0, 0)
    INSERT INTO @mv (DataType, Cur, HistoricalAdjustment, Additions, Disposal, InitialAllowance, AnnualAllowance)
    SELECT DataType, CASE WHEN CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) THEN 1 ELSE 0 END,
        ISNULL(HistoricalAdjustment, 0), ISNULL(Additions, 0), ISNULL(Disposal, 0), ISNULL(InitialAllowance, 0), ISNULL(AnnualAllowance, 0)
    FROM Trx_TaxWrittenDown
    WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <> 99
      AND CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int)

    SELECT DataType,
        SUM(CASE WHEN Cur = 0 THEN HistoricalAdjustment + Additions - Disposal - InitialAllowance - AnnualAllowance ELSE 0 END) AS BalanceBF,
        SUM(CASE WHEN Cur = 1 THEN HistoricalAdjustment ELSE 0 END) AS HistoricalAdjustment,
        SUM(CASE WHEN Cur = 1 THEN Additions ELSE 0 END) AS Additions,
        SUM(CASE WHEN Cur = 1 THEN Disposal ELSE 0 END) AS Disposal,
        SUM(CASE WHEN Cur = 1 THEN InitialAllowance ELSE 0 END) AS InitialAllowance,
        SUM(CASE WHEN Cur = 1 THEN AnnualAllowance ELSE 0 END) AS AnnualAllowance,
        SUM(HistoricalAdjustment + Additions - Disposal - InitialAllowance - AnnualAllowance) AS BalanceCF
    FROM @mv
    GROUP BY DataType
    ORDER BY DataType
END
