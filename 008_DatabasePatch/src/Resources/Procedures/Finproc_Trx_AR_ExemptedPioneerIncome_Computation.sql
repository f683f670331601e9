-- Adjusted income of the pioneer business for the year to a period, on which the exempt share is computed (an adjusted loss belongs to the pioneer losses and leaves nothing to exempt).
ALTER PROCEDURE Finproc_Trx_AR_ExemptedPioneerIncome_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAdjustedIncome float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- Adjusted income of the source for the year to the period, as the computation of chargeable income reckons it.
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, @sPeriod, @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
    IF @AdjIncome < 0
        SET @nAdjustedIncome = 0.0
    ELSE
        SET @nAdjustedIncome = @AdjIncome
END
