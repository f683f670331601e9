-- The movement of the equity components of the asset items in a period, one row per item: carrying
-- amount brought forward (the carried-forward amount, CodeType CF, of the item's latest entry before the
-- period, as the equity component screen reads it through Finproc_Trx_AR_EquityComponents_Select),
-- historical adjustment (CodeType HA), movement (carried forward less historical adjustment less brought
-- forward), carried forward, and the deferred tax on the movement at the current year's rate (after the
-- income component).
ALTER PROCEDURE Movement_AR_Trx_EquityComponent
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nCode int
    DECLARE @nItem int
    DECLARE @bf float
    DECLARE @mv TABLE (Fin_AR_EquityComponents_Code int, Fin_AR_Item_Code int, BalanceBF numeric(22, 7), HA numeric(22, 7), CF numeric(22, 7))
    SET @nCompanyID = CAST(@sCompanyID AS int)
    INSERT INTO @mv (Fin_AR_EquityComponents_Code, Fin_AR_Item_Code, BalanceBF, HA, CF)
    SELECT A.Fin_AR_EquityComponents_Code, A.Fin_AR_Item_Code, 0,
        ISNULL((SELECT SUM(ISNULL(D.CarryAmount, 0)) FROM Trx_AR_EquityComponents_Details D
                WHERE D.Fin_AR_EquityComponents_Code = A.Fin_AR_EquityComponents_Code AND D.CodeType = 'HA'), 0),
        ISNULL((SELECT SUM(ISNULL(D.CarryAmount, 0)) FROM Trx_AR_EquityComponents_Details D
                WHERE D.Fin_AR_EquityComponents_Code = A.Fin_AR_EquityComponents_Code AND D.CodeType = 'CF'), 0)
    FROM Trx_AR_EquityComponents_Main A
    WHERE A.CompanyID = @nCompanyID AND A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = CAST(@sPeriod AS int)

    SET @nCode = 0
    WHILE 1 = 1
    BEGIN
        SET @nItem = NULL
        SELECT TOP 1 @nCode = Fin_AR_EquityComponents_Code, @nItem = Fin_AR_Item_Code FROM @mv
        WHERE Fin_AR_EquityComponents_Code > @nCode ORDER BY Fin_AR_EquityComponents_Code
        IF @nItem IS NULL
            BREAK
        EXEC Finproc_Trx_AR_EquityComponents_Select @sCompanyID, @sYear, @sPeriod, @nItem, @bf OUTPUT
        UPDATE @mv SET BalanceBF = ISNULL(@bf, 0) WHERE Fin_AR_EquityComponents_Code = @nCode
    END

    SELECT A.Fin_AR_EquityComponents_Code, A.Fin_AR_Item_Code, I.Code AS AssetItemCode, I.Description AS AssetItem,
        M.BalanceBF, M.HA AS HistoricalAdjustment, M.CF - M.HA - M.BalanceBF AS Movement, M.CF AS BalanceCF,
        ISNULL(A.CurrentYearTaxRate, 0) AS CurrentYearTaxRate,
        (M.CF - M.HA - M.BalanceBF - ISNULL(A.LessIncomeComponent, 0)) * ISNULL(A.CurrentYearTaxRate, 0) / 100.0 AS DeferredTax
    FROM Trx_AR_EquityComponents_Main A
         INNER JOIN @mv M ON A.Fin_AR_EquityComponents_Code = M.Fin_AR_EquityComponents_Code
         LEFT JOIN M_AR_AssetItem I ON A.Fin_AR_Item_Code = I.Fin_AR_Item_Code
    ORDER BY I.Code
END
