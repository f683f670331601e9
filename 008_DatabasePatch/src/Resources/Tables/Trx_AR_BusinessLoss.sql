CREATE TABLE Trx_AR_BusinessLoss (
    Fin_AR_BusinessLoss_Code int NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    Amount numeric(22, 7) NULL,
    Code nvarchar(20) NULL
)
