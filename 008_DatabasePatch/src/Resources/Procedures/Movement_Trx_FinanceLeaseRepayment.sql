-- Keeps the finance lease creditor of an item in step with its repayments: for the item's period, each
-- side (DataType) of the creditor's cost row (CodeType CSR) takes the principal of the item's repayments
-- of that period, as Repayment for lease rentals (LEASERENTAL) and as Settlement for disposals
-- (DISPOSAL); a side the creditor has no row for in that period gets one. The patch runs this script on
-- its own (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_Trx_FinanceLeaseRepayment
(
    @CompanyID nvarchar(20),
    @SubCategoryID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @ItemDescription nvarchar(100),
    @TypeOfPayment nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nSubCategoryID int
    DECLARE @pay TABLE (DataType nvarchar(20), Repayment numeric(22, 7), Settlement numeric(22, 7))
    SET @nCompanyID = CAST(@CompanyID AS int)
    SET @nSubCategoryID = CAST(@SubCategoryID AS int)

    INSERT INTO @pay (DataType, Repayment, Settlement)
    SELECT B.DataType,
        SUM(CASE WHEN A.TypeOfPayment = 'DISPOSAL' THEN 0 ELSE ISNULL(B.Principal, 0) END),
        SUM(CASE WHEN A.TypeOfPayment = 'DISPOSAL' THEN ISNULL(B.Principal, 0) ELSE 0 END)
    FROM Trx_FinanceLeaseRepayment_Main A INNER JOIN Trx_FinanceLeaseRepayment_Details B ON A.TrxID = B.TrxID
    WHERE A.CompanyID = @nCompanyID AND A.SubCategoryID = @nSubCategoryID AND A.ItemDescription = @ItemDescription
      AND B.FiscalYear = @FiscalYear AND CAST(B.FiscalMonth AS int) = CAST(@FiscalMonth AS int)
    GROUP BY B.DataType

    -- The creditor rows of the period: the sums above, or nothing left when every repayment is gone.
    UPDATE M_FinanceLeaseCreditor
    SET Repayment = ISNULL((SELECT P.Repayment FROM @pay P WHERE P.DataType = M_FinanceLeaseCreditor.DataType), 0),
        Settlement = ISNULL((SELECT P.Settlement FROM @pay P WHERE P.DataType = M_FinanceLeaseCreditor.DataType), 0)
    WHERE CompanyID = @nCompanyID AND SubCategoryID = @nSubCategoryID AND ItemDescription = @ItemDescription
      AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = CAST(@FiscalMonth AS int) AND CodeType = 'CSR'

    INSERT INTO M_FinanceLeaseCreditor (CompanyID, FiscalYear, FiscalMonth, SubCategoryID, ItemDescription, DataType, CodeType,
        HistoricalAdjustment, Addition, Repayment, Settlement)
    SELECT @nCompanyID, @FiscalYear, @FiscalMonth, @nSubCategoryID, @ItemDescription, P.DataType, 'CSR', 0, 0, P.Repayment, P.Settlement
    FROM @pay P
    WHERE NOT EXISTS (SELECT 1 FROM M_FinanceLeaseCreditor C
                      WHERE C.CompanyID = @nCompanyID AND C.SubCategoryID = @nSubCategoryID AND C.ItemDescription = @ItemDescription
                        AND C.FiscalYear = @FiscalYear AND CAST(C.FiscalMonth AS int) = CAST(@FiscalMonth AS int)
                        AND C.DataType = P.DataType AND C.CodeType = 'CSR')
END
