-- The investment tax allowance entered for each period of a year up to a period (all periods when it is empty), as stored in Trx_InvestmentTaxAllowance.
CREATE OR ALTER PROCEDURE Finproc_Trx_InvestmentTaxAllowanceReport
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT CompanyID, FiscalYear, FiscalMonth, ISNULL(HistoricalAdjustment, 0) AS HistoricalAdjustment, ISNULL(CurrentYear, 0) AS CurrentYear,
           ISNULL(AmountForfeithed, 0) AS AmountForfeithed, ISNULL(OtherAdjustment, 0) AS OtherAdjustment, ISNULL(Utilised, 0) AS Utilised, Description
      FROM Trx_InvestmentTaxAllowance
     WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear = @sYear
       AND (ISNULL(@sPeriod, '') = '' OR CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int))
     ORDER BY CAST(FiscalMonth AS int)
END
