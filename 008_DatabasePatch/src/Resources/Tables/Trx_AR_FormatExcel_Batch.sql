CREATE TABLE Trx_AR_FormatExcel_Batch (
    CompanyID int NOT NULL,
    BatchName nvarchar(250) NULL,
    DefaultDirectory nvarchar(350) NULL,
    ToDirectory nvarchar(350) NULL,
    StartRow int NULL,
    AccountCode nvarchar(50) NULL,
    Description nvarchar(50) NULL,
    Debit nvarchar(50) NULL,
    Credit nvarchar(50) NULL,
    Prefix nvarchar(20) NULL
)
