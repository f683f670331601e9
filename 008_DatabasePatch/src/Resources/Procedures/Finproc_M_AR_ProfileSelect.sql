ALTER PROCEDURE Finproc_M_AR_ProfileSelect
    @CompanyID int
AS
SELECT CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose,
    NonDeductExpPercentageOffset, PioneerStatusPercentage
FROM M_AR_Profile WHERE CompanyID = @CompanyID
