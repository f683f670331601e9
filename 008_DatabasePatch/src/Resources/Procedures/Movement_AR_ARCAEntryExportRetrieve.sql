ALTER PROCEDURE Movement_AR_ARCAEntryExportRetrieve
    @CompanyID int,
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @IncludeData bit,
    @ExcludeDisposal bit
AS
-- One row per asset item and CA item, with the columns of the AR_Item_Entry sheet. With
-- @IncludeData the amounts already entered for the period are filled in (AR entries split by
-- CodeType CSR/AP and DataType QUALIFYING/NONQUALIFYING, CA entries as the expenditure and
-- residual historical adjustments), otherwise they are blank. With @ExcludeDisposal the rows whose
-- asset item or CA item is marked as a disposed item are left out.
SELECT I.Code AS AssetItemCode, I.Description AS AssetItem, C.Code AS CAItemCode, C.Description AS CAItem,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRQH, 0) + ISNULL(E.CSRNH, 0) END AS CSRHistAdjTotal,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRQH, 0) END AS CSRQualiHistoricalAdjustment,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRNH, 0) END AS CSRNonQualiHistoricalAdjustment,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRQA, 0) + ISNULL(E.CSRNA, 0) END AS CSRAdditionTotal,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRQA, 0) END AS CSRQualiAddition,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRNA, 0) END AS CSRNonQualiAddition,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRQI, 0) + ISNULL(E.CSRNI, 0) END AS CSRAdjImpairmentTotal,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRQI, 0) END AS CSRQualiAdjImpairment,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.CSRNI, 0) END AS CSRNonQualiAdjImpairment,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.APQH, 0) + ISNULL(E.APNH, 0) END AS APHistAdjTotal,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.APQH, 0) END AS APQualiHistoricalAdjustment,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.APNH, 0) END AS APNonQualiHistoricalAdjustment,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.APQA, 0) + ISNULL(E.APNA, 0) END AS APAdditionTotal,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.APQA, 0) END AS APQualiAddition,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.APNA, 0) END AS APNonQualiAddition,
    CASE WHEN @IncludeData = 1 THEN ISNULL(E.APNI, 0) END AS APNonQualiAdjImpairment,
    CASE WHEN @IncludeData = 1 AND C.Code IS NOT NULL THEN ISNULL(X.QH, 0) END AS ExpenditureHistAdj,
    CASE WHEN @IncludeData = 1 AND C.Code IS NOT NULL THEN ISNULL(X.NH, 0) END AS ResidualHistAdj
FROM M_AR_AssetItem I
LEFT JOIN M_AR_CAItem C ON C.Fin_AR_Item_Code = I.Fin_AR_Item_Code
LEFT JOIN (SELECT A.Fin_AR_Item_Code,
        SUM(CASE WHEN B.CodeType = 'CSR' AND B.DataType = 'QUALIFYING' THEN B.HistoricalAdjustment ELSE 0 END) AS CSRQH,
        SUM(CASE WHEN B.CodeType = 'CSR' AND B.DataType <> 'QUALIFYING' THEN B.HistoricalAdjustment ELSE 0 END) AS CSRNH,
        SUM(CASE WHEN B.CodeType = 'CSR' AND B.DataType = 'QUALIFYING' THEN B.Addition ELSE 0 END) AS CSRQA,
        SUM(CASE WHEN B.CodeType = 'CSR' AND B.DataType <> 'QUALIFYING' THEN B.Addition ELSE 0 END) AS CSRNA,
        SUM(CASE WHEN B.CodeType = 'CSR' AND B.DataType = 'QUALIFYING' THEN B.AdjImpairment ELSE 0 END) AS CSRQI,
        SUM(CASE WHEN B.CodeType = 'CSR' AND B.DataType <> 'QUALIFYING' THEN B.AdjImpairment ELSE 0 END) AS CSRNI,
        SUM(CASE WHEN B.CodeType <> 'CSR' AND B.DataType = 'QUALIFYING' THEN B.HistoricalAdjustment ELSE 0 END) AS APQH,
        SUM(CASE WHEN B.CodeType <> 'CSR' AND B.DataType <> 'QUALIFYING' THEN B.HistoricalAdjustment ELSE 0 END) AS APNH,
        SUM(CASE WHEN B.CodeType <> 'CSR' AND B.DataType = 'QUALIFYING' THEN B.Addition ELSE 0 END) AS APQA,
        SUM(CASE WHEN B.CodeType <> 'CSR' AND B.DataType <> 'QUALIFYING' THEN B.Addition ELSE 0 END) AS APNA,
        SUM(CASE WHEN B.CodeType <> 'CSR' THEN B.AdjImpairment ELSE 0 END) AS APNI
    FROM Trx_AR_Entry_Main A
    INNER JOIN Trx_AR_Entry_Detail B ON B.Fin_AR_Entry_Code = A.Fin_AR_Entry_Code
    WHERE A.CompanyID = @CompanyID AND A.FiscalYear = @sYear AND A.FiscalMonth = @sPeriod
    GROUP BY A.Fin_AR_Item_Code) E ON E.Fin_AR_Item_Code = I.Fin_AR_Item_Code
LEFT JOIN (SELECT A.Fin_AR_CAItem_Code,
        SUM(CASE WHEN B.DataType = 'QUALIFYING' THEN B.HistoricalAdjustment ELSE 0 END) AS QH,
        SUM(CASE WHEN B.DataType <> 'QUALIFYING' THEN B.HistoricalAdjustment ELSE 0 END) AS NH
    FROM Trx_AR_CAEntry_Main A
    INNER JOIN Trx_AR_CAEntry_Detail B ON B.Fin_AR_CAEntry_Code = A.Fin_AR_CAEntry_Code
    WHERE A.CompanyID = @CompanyID AND A.FiscalYear = @sYear AND A.FiscalMonth = @sPeriod
    GROUP BY A.Fin_AR_CAItem_Code) X ON X.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code
WHERE I.CompanyID = @CompanyID
  AND (@ExcludeDisposal = 0 OR (ISNULL(I.IsDisposalItem, 0) = 0 AND ISNULL(C.IsDisposalItem, 0) = 0))
ORDER BY I.Code, C.Code
