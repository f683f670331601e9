CREATE TABLE Trx_AR_RateOfCapitalAllowance (
    Fin_AR_CAItem_Code int NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    InitialAllowanceRate numeric(22, 7) NULL,
    AnnualAllowanceRate numeric(22, 7) NULL
)
