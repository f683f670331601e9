CREATE TABLE Trx_AR_IndustrialAdjAllowance_Deduct (
    Fin_AR_IndustrialAdjAllowance_Deduct_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    HistoricalAdjustment numeric(22, 7) NULL,
    CurrentYear numeric(22, 7) NULL,
    AmountForfeithed numeric(22, 7) NULL,
    Utilised numeric(22, 7) NULL,
    Description nvarchar(100) NULL,
    CONSTRAINT PK_Trx_AR_IndustrialAdjAllowance_Deduct PRIMARY KEY (Fin_AR_IndustrialAdjAllowance_Deduct_Code)
)
