CREATE OR ALTER PROCEDURE Finproc_Trx_CapitalAllowances_Details_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sMonth nvarchar(20),
    @sItemNo nvarchar(20),
    @sSubCategoryID nvarchar(20),
    @sHeader nvarchar(100),
    @sResBF float = NULL OUTPUT,
    @sQlyBF float = NULL OUTPUT,
    @sTransactionType nvarchar(20) = ''
AS
DECLARE @Item int
DECLARE @ClassID int
DECLARE @Y nvarchar(20)
DECLARE @QE numeric(22, 7)
DECLARE @RE numeric(22, 7)
DECLARE @QEMove numeric(22, 7)
DECLARE @REMove numeric(22, 7)
DECLARE @Additions numeric(22, 7)
DECLARE @IA numeric(22, 7)
DECLARE @AA numeric(22, 7)
DECLARE @IARate numeric(22, 7)
DECLARE @AARate numeric(22, 7)
SET @Item = CAST(ISNULL(NULLIF(@sItemNo, ''), '0') AS int)
SELECT @ClassID = ClassID FROM Trx_CapitalAllowance_Detail WHERE ItemNo = @Item
SET @QE = 0
SET @RE = 0
SELECT @Y = MIN(FiscalYear) FROM Trx_CapitalAllowance_SubDetail WHERE ItemNo = @Item AND FiscalYear < @sYear
WHILE @Y IS NOT NULL
BEGIN
    SELECT @QEMove = ISNULL(SUM(CASE WHEN DataType = 'EXPENDITURE' THEN ISNULL(HistoricalAdjustment, 0) + ISNULL(Additions, 0) - ISNULL(Disposal, 0) ELSE 0 END), 0),
           @Additions = ISNULL(SUM(CASE WHEN DataType = 'EXPENDITURE' THEN ISNULL(Additions, 0) ELSE 0 END), 0),
           @REMove = ISNULL(SUM(CASE WHEN DataType = 'RESIDUAL' THEN ISNULL(HistoricalAdjustment, 0) + ISNULL(Additions, 0) - ISNULL(Disposal, 0) ELSE 0 END), 0)
    FROM Trx_CapitalAllowance_SubDetail WHERE ItemNo = @Item AND FiscalYear = @Y
    SET @QE = @QE + @QEMove
    SET @RE = @RE + @REMove
    SET @IARate = NULL
    SELECT TOP 1 @IARate = ISNULL(InitialAllowanceRate, 0), @AARate = ISNULL(AnnualAllowanceRate, 0) FROM M_RateOfCapitalAllowance
    WHERE CompanyID = CAST(@sCompanyID AS int) AND ClassID = @ClassID AND FiscalYear <= @Y ORDER BY FiscalYear DESC
    IF @IARate IS NULL
    BEGIN
        SET @IARate = 0
        SET @AARate = 0
    END
    SET @IA = @Additions * @IARate / 100
    IF @IA > @RE SET @IA = @RE
    IF @IA < 0 SET @IA = 0
    SET @AA = @QE * @AARate / 100
    IF @AA > @RE - @IA SET @AA = @RE - @IA
    IF @AA < 0 SET @AA = 0
    SET @RE = @RE - @IA - @AA
    SELECT @Y = MIN(FiscalYear) FROM Trx_CapitalAllowance_SubDetail WHERE ItemNo = @Item AND FiscalYear > @Y AND FiscalYear < @sYear
END
SELECT @QEMove = ISNULL(SUM(CASE WHEN DataType = 'EXPENDITURE' THEN ISNULL(HistoricalAdjustment, 0) + ISNULL(Additions, 0) - ISNULL(Disposal, 0) ELSE 0 END), 0),
       @REMove = ISNULL(SUM(CASE WHEN DataType = 'RESIDUAL' THEN ISNULL(HistoricalAdjustment, 0) + ISNULL(Additions, 0) - ISNULL(Disposal, 0) ELSE 0 END), 0)
FROM Trx_CapitalAllowance_SubDetail
WHERE ItemNo = @Item AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(ISNULL(NULLIF(@sMonth, ''), '0') AS int)
SET @sQlyBF = @QE + @QEMove
SET @sResBF = @RE + @REMove
