-- The movements of one asset item in one period of the year, for one side (DataType QUALIFYING or
-- NONQUALIFYING) and one kind of balance (CodeType CSR: cost, AP: accumulated depreciation), as the
-- asset-register entry screen shows them: historical adjustment, balance brought forward, addition (the
-- charge for the period on AP), hire-purchase instalment, transfer, disposal, adjustment/impairment.
-- Rule: brought forward = the previous year's closing rows (period 99) plus every movement of the
-- earlier periods of this year; the other six are this period's own. Amounts that lower the balance
-- come back negative, so the balance carried forward is the plain sum of the seven.
ALTER PROCEDURE Movement_AR_Trx_ComputationDepreciation_Select
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @Fin_AR_Item_Code int,
    @sDataType nvarchar(20),
    @sCodeType nvarchar(20),
    @nHistoricalAdjustment numeric(22, 7) OUTPUT,
    @nBroughtForward numeric(22, 7) OUTPUT,
    @nAddition numeric(22, 7) OUTPUT,
    @nHP numeric(22, 7) OUTPUT,
    @nTransfer numeric(22, 7) OUTPUT,
    @nDisposal numeric(22, 7) OUTPUT,
    @nAdj numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nItem int
    DECLARE @nPeriod int
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @sFinType nvarchar(20)
    DECLARE @mv TABLE (DataType nvarchar(20), CodeType nvarchar(20), Period int, Kind nvarchar(10), Amt numeric(22, 7))

    SET @nCompanyID = CAST(@sCompanyID AS int)
    SET @nItem = @Fin_AR_Item_Code
    SET @nPeriod = CAST(@sPeriod AS int)
    -- The previous financial year is the latest year of the company before this one.
    SELECT @sPrevYear = MAX(FiscalYear) FROM M_Period WHERE CompanyID = @nCompanyID AND FiscalYear < @sYear
    SELECT @sFinType = TypeOfFinancingCode FROM M_AR_AssetItem WHERE Fin_AR_Item_Code = @nItem

    -- The movements of the item, one row each: Period 0 holds the previous year's closing rows
    -- (its period 99, the balances the year-end carries forward), 1..n the current year's periods.
    -- Cost (CSR) and accumulated depreciation (AP), qualifying and non-qualifying, as the entry screen
    -- reads them: its own entries (historical adjustment, addition or charge for the period,
    -- adjustment/impairment); hire-purchase principal, which moves cost from non-qualifying to
    -- qualifying; transfers in less transfers out, and disposals taken off. Transfers and disposals are
    -- found through the CA item for hire purchase (FINTYPE2) and through the asset item itself for
    -- finance lease (FINTYPE3).
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, B.CodeType, CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'HA', ISNULL(B.HistoricalAdjustment, 0)
    FROM Trx_AR_Entry_Main A INNER JOIN Trx_AR_Entry_Detail B ON A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_Item_Code = @nItem
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, B.CodeType, CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'ADD', ISNULL(B.Addition, 0)
    FROM Trx_AR_Entry_Main A INNER JOIN Trx_AR_Entry_Detail B ON A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_Item_Code = @nItem
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, B.CodeType, CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'ADJ', ISNULL(B.AdjImpairment, 0)
    FROM Trx_AR_Entry_Main A INNER JOIN Trx_AR_Entry_Detail B ON A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code
    WHERE A.CompanyID = @nCompanyID AND A.Fin_AR_Item_Code = @nItem
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)

    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT 'QUALIFYING', 'CSR', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'HP', ISNULL(B.PrincipleAmt, 0)
    FROM Trx_AR_HPEntry_Main A INNER JOIN Trx_AR_HPEntry_Detail B ON A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code
         INNER JOIN M_AR_CAItem C ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID AND C.Fin_AR_Item_Code = @nItem AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT 'NONQUALIFYING', 'CSR', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'HP', ISNULL(B.PrincipleAmt, 0) * -1
    FROM Trx_AR_HPEntry_Main A INNER JOIN Trx_AR_HPEntry_Detail B ON A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code
         INNER JOIN M_AR_CAItem C ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID AND C.Fin_AR_Item_Code = @nItem AND B.DataType = 'QUALIFYING'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)

    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, 'CSR', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRF', ISNULL(B.CVAmt, 0) * -1
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
         LEFT JOIN M_AR_CAItem C ON A.Fin_From_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((@sFinType = 'FINTYPE2' AND C.Fin_AR_Item_Code = @nItem) OR (@sFinType = 'FINTYPE3' AND A.Fin_From_AR_Item_Code = @nItem))
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, 'AP', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRF', ISNULL(B.APAmt, 0) * -1
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
         LEFT JOIN M_AR_CAItem C ON A.Fin_From_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((@sFinType = 'FINTYPE2' AND C.Fin_AR_Item_Code = @nItem) OR (@sFinType = 'FINTYPE3' AND A.Fin_From_AR_Item_Code = @nItem))
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, 'CSR', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRF', ISNULL(B.CVAmt, 0)
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
         LEFT JOIN M_AR_CAItem C ON A.Fin_To_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((@sFinType = 'FINTYPE2' AND C.Fin_AR_Item_Code = @nItem) OR (@sFinType = 'FINTYPE3' AND A.Fin_To_AR_Item_Code = @nItem))
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, 'AP', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'TRF', ISNULL(B.APAmt, 0)
    FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code
         LEFT JOIN M_AR_CAItem C ON A.Fin_To_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((@sFinType = 'FINTYPE2' AND C.Fin_AR_Item_Code = @nItem) OR (@sFinType = 'FINTYPE3' AND A.Fin_To_AR_Item_Code = @nItem))
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)

    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, 'CSR', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'DISP', ISNULL(B.Cost, 0) * -1
    FROM Trx_AR_Disposal_Main A INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code
         LEFT JOIN M_AR_CAItem C ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((@sFinType = 'FINTYPE2' AND C.Fin_AR_Item_Code = @nItem) OR (@sFinType = 'FINTYPE3' AND A.Fin_AR_Item_Code = @nItem))
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)
    INSERT INTO @mv (DataType, CodeType, Period, Kind, Amt)
    SELECT B.DataType, 'AP', CASE WHEN A.FiscalYear = @sYear THEN CAST(A.FiscalMonth AS int) ELSE 0 END, 'DISP', ISNULL(B.AccumulatedDepreciation, 0) * -1
    FROM Trx_AR_Disposal_Main A INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code
         LEFT JOIN M_AR_CAItem C ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code
    WHERE A.CompanyID = @nCompanyID
      AND ((@sFinType = 'FINTYPE2' AND C.Fin_AR_Item_Code = @nItem) OR (@sFinType = 'FINTYPE3' AND A.Fin_AR_Item_Code = @nItem))
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99) OR A.FiscalYear = @sYear)

    SELECT @nHistoricalAdjustment = ISNULL(SUM(Amt), 0.0) FROM @mv WHERE DataType = @sDataType AND CodeType = @sCodeType AND Period = @nPeriod AND Kind = 'HA'
    SELECT @nBroughtForward = ISNULL(SUM(Amt), 0.0) FROM @mv WHERE DataType = @sDataType AND CodeType = @sCodeType AND Period < @nPeriod
    SELECT @nAddition = ISNULL(SUM(Amt), 0.0) FROM @mv WHERE DataType = @sDataType AND CodeType = @sCodeType AND Period = @nPeriod AND Kind = 'ADD'
    SELECT @nHP = ISNULL(SUM(Amt), 0.0) FROM @mv WHERE DataType = @sDataType AND CodeType = @sCodeType AND Period = @nPeriod AND Kind = 'HP'
    SELECT @nTransfer = ISNULL(SUM(Amt), 0.0) FROM @mv WHERE DataType = @sDataType AND CodeType = @sCodeType AND Period = @nPeriod AND Kind = 'TRF'
    SELECT @nDisposal = ISNULL(SUM(Amt), 0.0) FROM @mv WHERE DataType = @sDataType AND CodeType = @sCodeType AND Period = @nPeriod AND Kind = 'DISP'
    SELECT @nAdj = ISNULL(SUM(Amt), 0.0) FROM @mv WHERE DataType = @sDataType AND CodeType = @sCodeType AND Period = @nPeriod AND Kind = 'ADJ'
END
