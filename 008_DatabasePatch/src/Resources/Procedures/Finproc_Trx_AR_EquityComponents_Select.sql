-- The carrying amount of the equity component brought forward for an asset item into a period: the
-- carried-forward amount (CodeType CF) of the item's latest entry before the period, in this year's
-- earlier periods or else in the years before; 0 without one.
ALTER PROCEDURE Finproc_Trx_AR_EquityComponents_Select
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @bfCarryAmount float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCode int
    SELECT TOP 1 @nCode = Fin_AR_EquityComponents_Code
    FROM Trx_AR_EquityComponents_Main
    WHERE CompanyID = CAST(@CompanyID AS int) AND Fin_AR_Item_Code = @Fin_AR_Item_Code
      AND (FiscalYear < @FiscalYear OR (FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) < CAST(@FiscalMonth AS int)))
    ORDER BY FiscalYear DESC, CAST(FiscalMonth AS int) DESC

    SET @bfCarryAmount = 0
    IF @nCode IS NOT NULL
        SELECT @bfCarryAmount = ISNULL(SUM(CarryAmount), 0) FROM Trx_AR_EquityComponents_Details
        WHERE Fin_AR_EquityComponents_Code = @nCode AND CodeType = 'CF'
END
