CREATE TABLE Trx_AR_TBImport (
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    TBCode nvarchar(20) NULL,
    TBDescription nvarchar(100) NULL,
    Debit numeric(22, 7) NULL,
    Credit numeric(22, 7) NULL
)
