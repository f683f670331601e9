CREATE TABLE Trx_AR_GroupRelief (
    Fin_AR_GroupReliefCode int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    GroupReliefType nvarchar(20) NULL,
    Description nvarchar(100) NULL,
    Amount numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_GroupRelief PRIMARY KEY (Fin_AR_GroupReliefCode)
)
