CREATE TABLE Trx_AR_RateOfCapitalAllowance (
    AnnualAllowanceRate numeric(22, 7) NULL,
    CompanyID int NOT NULL,
    Fin_AR_CAItem_Code int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    InitialAllowanceRate numeric(22, 7) NULL
)
