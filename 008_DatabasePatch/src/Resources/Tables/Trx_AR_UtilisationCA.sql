CREATE TABLE Trx_AR_UtilisationCA (
    Fin_AR_UtilisationCA_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    HistoricalAdjustment numeric(22, 7) NULL,
    NetBalancingAllowance numeric(22, 7) NULL,
    InitialAllowance numeric(22, 7) NULL,
    AnnualAllowance numeric(22, 7) NULL,
    CapitalAllowanceForfeithed numeric(22, 7) NULL,
    CapitalAllowanceUtilised numeric(22, 7) NULL,
    IBAUtilised numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_UtilisationCA PRIMARY KEY (Fin_AR_UtilisationCA_Code)
)
