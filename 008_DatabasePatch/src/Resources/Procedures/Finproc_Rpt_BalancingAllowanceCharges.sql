CREATE OR ALTER PROCEDURE Finproc_Rpt_BalancingAllowanceCharges
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sFromSubCat nvarchar(20),
    @sToSubCat nvarchar(20),
    @bReturnResult bit
AS
-- Balancing allowances / charges of the old screen (clsBalancingAllowanceCharges): the disposals of the year up to
-- the period as Finproc_Rpt_AR_BalancingAllowanceCharges computes them, chosen by the items' subcategory code
-- (from/to) instead of the item code, with the subcategory of each row.
DECLARE @CoID int
DECLARE @PeriodEnd datetime
SET @CoID = CAST(@sCompanyID AS int)
SELECT @PeriodEnd = EndDate FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear AND FiscalMonth = @sPeriod
IF @PeriodEnd IS NULL SELECT @PeriodEnd = MAX(EndDate) FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear
DECLARE @tblDisposal TABLE (FiscalMonth nvarchar(20), ItemCode nvarchar(20), ItemDescription nvarchar(100),
    CAItemCode nvarchar(20), CAItemDescription nvarchar(100), SubCategoryCode nvarchar(20), SubCategory nvarchar(100), BizSource nvarchar(100), Remarks nvarchar(500),
    DisposalProceed numeric(22, 7), QualifyingCost numeric(22, 7), TWDV numeric(22, 7),
    BalancingAllowance numeric(22, 7), BalancingCharge numeric(22, 7))
INSERT INTO @tblDisposal (FiscalMonth, ItemCode, ItemDescription, CAItemCode, CAItemDescription, SubCategoryCode, SubCategory, BizSource, Remarks,
    DisposalProceed, QualifyingCost, TWDV, BalancingAllowance, BalancingCharge)
SELECT A.FiscalMonth, I.Code, I.Description, C.Code, C.Description, S.Code, S.Description, B.Description, A.Remarks,
    ISNULL(D.DisposalProceed, 0), ISNULL(D.Cost, 0), ISNULL(D.TWDV, 0), 0, 0
FROM Trx_AR_Disposal_Main A
INNER JOIN Trx_AR_Disposal_Detail D ON A.Fin_AR_Disposal_Code = D.Fin_AR_Disposal_Code AND D.DataType = 'QUALIFYING'
INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
LEFT JOIN M_AR_CAItem C ON C.Fin_AR_CAItem_Code = A.Fin_AR_CAItem_Code
LEFT JOIN M_AR_AssetItem I ON I.Fin_AR_Item_Code = ISNULL(NULLIF(A.Fin_AR_Item_Code, 0), C.Fin_AR_Item_Code)
LEFT JOIN M_AR_BizSource B ON B.Fin_AR_BizSource_Code = I.Fin_AR_BizSource_Code
LEFT JOIN M_AR_SubCategory S ON S.Fin_AR_SubCategory_Code = I.Fin_AR_SubCategory_Code
WHERE A.CompanyID = @CoID AND A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd
  AND S.Code >= @sFromSubCat AND S.Code <= @sToSubCat
UPDATE @tblDisposal SET BalancingAllowance = TWDV - DisposalProceed WHERE DisposalProceed < TWDV
UPDATE @tblDisposal SET BalancingCharge = CASE WHEN DisposalProceed - TWDV > QualifyingCost - TWDV AND QualifyingCost > TWDV
                                               THEN QualifyingCost - TWDV ELSE DisposalProceed - TWDV END
WHERE DisposalProceed > TWDV
IF @bReturnResult = 1
    SELECT FiscalMonth, ItemCode, ItemDescription, CAItemCode, CAItemDescription, SubCategoryCode, SubCategory, BizSource, Remarks,
        DisposalProceed, QualifyingCost, TWDV, BalancingAllowance, BalancingCharge
    FROM @tblDisposal ORDER BY ItemCode, FiscalMonth
