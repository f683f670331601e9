-- The qualifying summary of the finance lease asset items (TypeOfFinancingCode FINTYPE3) of a period,
-- one row per item, side (DataType) and kind of balance (CodeType CSR: cost, AP: accumulated
-- depreciation), from the finance lease entries: balance brought forward (the previous year's closing
-- rows, period 99, and the earlier periods of this year), historical adjustment, additions, disposals
-- (the cost and the accumulated depreciation of the item's disposals, taken off) and the balance
-- carried forward.
ALTER PROCEDURE Movement_AR_Rpt_QualifyingSummaryFinanceLease
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nPeriod int
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @mv TABLE (Fin_AR_Item_Code int, DataType nvarchar(20), CodeType nvarchar(20), Cur int, HA numeric(22, 7), AD numeric(22, 7), DP numeric(22, 7))
    SET @nCompanyID = CAST(@sCompanyID AS int)
    SET @nPeriod = CAST(@sPeriod AS int)
    SELECT @sPrevYear = MAX(FiscalYear) FROM M_Period WHERE CompanyID = @nCompanyID AND FiscalYear < @sYear

    INSERT INTO @mv (Fin_AR_Item_Code, DataType, CodeType, Cur, HA, AD, DP)
    SELECT A.Fin_AR_Item_Code, B.DataType, B.CodeType,
        CASE WHEN A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod THEN 1 ELSE 0 END,
        ISNULL(B.HistoricalAdjustment, 0), ISNULL(B.Addition, 0), 0
    FROM Trx_AR_FLEntry_Main A INNER JOIN Trx_AR_FLEntry_Detail B ON A.Fin_AR_FLEntry_Code = B.Fin_AR_FLEntry_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR (A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) <= @nPeriod))
    INSERT INTO @mv (Fin_AR_Item_Code, DataType, CodeType, Cur, HA, AD, DP)
    SELECT A.Fin_AR_Item_Code, B.DataType, 'CSR',
        CASE WHEN A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod THEN 1 ELSE 0 END, 0, 0, ISNULL(B.Cost, 0)
    FROM Trx_AR_Disposal_Main A INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR (A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) <= @nPeriod))
    INSERT INTO @mv (Fin_AR_Item_Code, DataType, CodeType, Cur, HA, AD, DP)
    SELECT A.Fin_AR_Item_Code, B.DataType, 'AP',
        CASE WHEN A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod THEN 1 ELSE 0 END, 0, 0, ISNULL(B.AccumulatedDepreciation, 0)
    FROM Trx_AR_Disposal_Main A INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR (A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) <= @nPeriod))

    SELECT M.Fin_AR_Item_Code, I.Code AS AssetItemCode, I.Description AS AssetItem, M.DataType, M.CodeType,
        SUM(CASE WHEN M.Cur = 0 THEN M.HA + M.AD - M.DP ELSE 0 END) AS BalanceBF,
        SUM(CASE WHEN M.Cur = 1 THEN M.HA ELSE 0 END) AS HistoricalAdjustment,
        SUM(CASE WHEN M.Cur = 1 THEN M.AD ELSE 0 END) AS Addition,
        SUM(CASE WHEN M.Cur = 1 THEN M.DP ELSE 0 END) AS Disposal,
        SUM(M.HA + M.AD - M.DP) AS BalanceCF
    FROM @mv M INNER JOIN M_AR_AssetItem I ON M.Fin_AR_Item_Code = I.Fin_AR_Item_Code
    WHERE I.TypeOfFinancingCode = 'FINTYPE3'
    GROUP BY M.Fin_AR_Item_Code, I.Code, I.Description, M.DataType, M.CodeType
    ORDER BY I.Code, M.DataType, M.CodeType
END
