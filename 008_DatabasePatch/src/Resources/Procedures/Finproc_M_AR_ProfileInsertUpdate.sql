ALTER PROCEDURE Finproc_M_AR_ProfileInsertUpdate
    @CompanyID int,
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @ClaimIADispose bit,
    @NonDeductExpPercentageOffset decimal(18, 2) = 0,
    @PioneerStatusPercentage decimal(18, 2) = 0
AS
IF EXISTS (SELECT CompanyID FROM M_AR_Profile WHERE CompanyID = @CompanyID)
    UPDATE M_AR_Profile SET Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code, Fin_AR_Location_Code = @Fin_AR_Location_Code,
        Fin_AR_Department_Code = @Fin_AR_Department_Code, ClaimIADispose = @ClaimIADispose,
        NonDeductExpPercentageOffset = @NonDeductExpPercentageOffset, PioneerStatusPercentage = @PioneerStatusPercentage
    WHERE CompanyID = @CompanyID
ELSE
    INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose,
        NonDeductExpPercentageOffset, PioneerStatusPercentage)
    VALUES (@CompanyID, @Fin_AR_BizSource_Code, @Fin_AR_Location_Code, @Fin_AR_Department_Code, @ClaimIADispose,
        @NonDeductExpPercentageOffset, @PioneerStatusPercentage)
