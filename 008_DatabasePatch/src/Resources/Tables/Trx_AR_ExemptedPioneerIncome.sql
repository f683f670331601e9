CREATE TABLE Trx_AR_ExemptedPioneerIncome (
    Fin_AR_ExemptedPioneerIncome_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    PioneerStatusPercentage numeric(22, 7) NULL,
    UtilisationPioneerBusinessLoss numeric(22, 7) NULL,
    AdjIncomeNonPioneerBusiness numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_ExemptedPioneerIncome PRIMARY KEY (Fin_AR_ExemptedPioneerIncome_Code)
)
