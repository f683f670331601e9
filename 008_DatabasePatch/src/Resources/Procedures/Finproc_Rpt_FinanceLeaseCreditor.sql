CREATE OR ALTER PROCEDURE Finproc_Rpt_FinanceLeaseCreditor
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sFromSubCat nvarchar(20),
    @sToSubCat nvarchar(20),
    @bReturnResult bit
AS
-- Finance lease creditor of the old screen (clsFinanceLeaseCreditor): each item's creditor as
-- Finproc_Rpt_AR_FinanceLeaseCreditor computes it, chosen by the items' subcategory code (from/to) instead of the
-- item code, with the subcategory of each row.
DECLARE @CoID int
DECLARE @YearStart datetime
DECLARE @PeriodEnd datetime
SET @CoID = CAST(@sCompanyID AS int)
SELECT @YearStart = StartDate FROM M_Year WHERE CompanyID = @CoID AND FiscalYear = @sYear
SELECT @PeriodEnd = EndDate FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear AND FiscalMonth = @sPeriod
IF @PeriodEnd IS NULL SELECT @PeriodEnd = MAX(EndDate) FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear
DECLARE @tblCreditor TABLE (Fin_AR_Item_Code int, ItemCode nvarchar(20), ItemDescription nvarchar(100), SubCategoryCode nvarchar(20), SubCategory nvarchar(100), BalanceBF numeric(22, 7),
    HistoricalAdjustment numeric(22, 7), Addition numeric(22, 7), PrincipalPaid numeric(22, 7), Disposal numeric(22, 7),
    BalanceCF numeric(22, 7), InterestSuspended numeric(22, 7), InterestPaid numeric(22, 7))
INSERT INTO @tblCreditor (Fin_AR_Item_Code, ItemCode, ItemDescription, SubCategoryCode, SubCategory, BalanceBF, HistoricalAdjustment, Addition, InterestSuspended, PrincipalPaid, InterestPaid, Disposal)
SELECT I.Fin_AR_Item_Code, I.Code, I.Description, S.Code, S.Description,
    ISNULL(E.PrincipalBF, 0) - ISNULL(Y.PrincipalBF, 0), ISNULL(E.PrincipalHist, 0), ISNULL(E.PrincipalAdd, 0), ISNULL(E.InterestAdd, 0),
    ISNULL(Y.Principal, 0), ISNULL(Y.Interest, 0), ISNULL(X.FLCreditor, 0)
FROM M_AR_AssetItem I
LEFT JOIN M_AR_SubCategory S ON S.Fin_AR_SubCategory_Code = I.Fin_AR_SubCategory_Code
LEFT JOIN (SELECT A.Fin_AR_Item_Code,
        SUM(CASE WHEN YR.EndDate < @YearStart AND D.CodeType = 'PRINCIPAL' THEN ISNULL(D.HistoricalAdjustment, 0) + ISNULL(D.Addition, 0) ELSE 0 END) AS PrincipalBF,
        SUM(CASE WHEN A.FiscalYear = @sYear AND D.CodeType = 'PRINCIPAL' THEN ISNULL(D.HistoricalAdjustment, 0) ELSE 0 END) AS PrincipalHist,
        SUM(CASE WHEN A.FiscalYear = @sYear AND D.CodeType = 'PRINCIPAL' THEN ISNULL(D.Addition, 0) ELSE 0 END) AS PrincipalAdd,
        SUM(CASE WHEN A.FiscalYear = @sYear AND D.CodeType = 'INTERESTSUSPEND' THEN ISNULL(D.HistoricalAdjustment, 0) + ISNULL(D.Addition, 0) ELSE 0 END) AS InterestAdd
    FROM Trx_AR_FLEntry_Main A
    INNER JOIN Trx_AR_FLEntry_Detail D ON A.Fin_AR_FLEntry_Code = D.Fin_AR_FLEntry_Code
    INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
    INNER JOIN M_Year YR ON YR.CompanyID = A.CompanyID AND YR.FiscalYear = A.FiscalYear
    WHERE A.CompanyID = @CoID AND (YR.EndDate < @YearStart OR (A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd))
    GROUP BY A.Fin_AR_Item_Code) E ON E.Fin_AR_Item_Code = I.Fin_AR_Item_Code
LEFT JOIN (SELECT A.Fin_AR_Item_Code,
        SUM(CASE WHEN YR.EndDate < @YearStart THEN ISNULL(D.Principle, 0) ELSE 0 END) AS PrincipalBF,
        SUM(CASE WHEN A.FiscalYear = @sYear THEN ISNULL(D.Principle, 0) ELSE 0 END) AS Principal,
        SUM(CASE WHEN A.FiscalYear = @sYear THEN ISNULL(D.Interest, 0) ELSE 0 END) AS Interest
    FROM Trx_AR_FLPayment_Entry_Main A
    INNER JOIN Trx_AR_FLPayment_Entry_Detail D ON A.Fin_AR_FLPaymentEntry_Code = D.Fin_AR_FLPaymentEntry_Code
    INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
    INNER JOIN M_Year YR ON YR.CompanyID = A.CompanyID AND YR.FiscalYear = A.FiscalYear
    WHERE A.CompanyID = @CoID AND (YR.EndDate < @YearStart OR (A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd))
    GROUP BY A.Fin_AR_Item_Code) Y ON Y.Fin_AR_Item_Code = I.Fin_AR_Item_Code
LEFT JOIN (SELECT A.Fin_AR_Item_Code, SUM(ISNULL(D.FLCreditor, 0)) AS FLCreditor
    FROM Trx_AR_Disposal_Main A
    INNER JOIN Trx_AR_Disposal_Detail D ON A.Fin_AR_Disposal_Code = D.Fin_AR_Disposal_Code
    INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
    INNER JOIN M_Year YR ON YR.CompanyID = A.CompanyID AND YR.FiscalYear = A.FiscalYear
    WHERE A.CompanyID = @CoID AND A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd
    GROUP BY A.Fin_AR_Item_Code) X ON X.Fin_AR_Item_Code = I.Fin_AR_Item_Code
WHERE I.CompanyID = @CoID AND S.Code >= @sFromSubCat AND S.Code <= @sToSubCat
  AND (E.Fin_AR_Item_Code IS NOT NULL OR Y.Fin_AR_Item_Code IS NOT NULL)
UPDATE @tblCreditor SET BalanceCF = BalanceBF + HistoricalAdjustment + Addition - PrincipalPaid - Disposal
IF @bReturnResult = 1
    SELECT ItemCode, ItemDescription, SubCategoryCode, SubCategory, BalanceBF, HistoricalAdjustment, Addition, PrincipalPaid, Disposal, BalanceCF,
        InterestSuspended, InterestPaid
    FROM @tblCreditor ORDER BY ItemCode
