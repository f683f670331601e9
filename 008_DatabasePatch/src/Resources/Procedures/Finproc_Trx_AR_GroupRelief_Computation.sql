-- Adjusted income or loss of a business source over the whole year, the figure group relief is surrendered from or claimed against.
ALTER PROCEDURE Finproc_Trx_AR_GroupRelief_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAdjIncomeLosses nvarchar(25) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- Adjusted income or loss of the source for the whole year, as the computation of chargeable income reckons it.
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, '', @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
    SET @nAdjIncomeLosses = CAST(@AdjIncome AS nvarchar(25))
END
