CREATE TABLE Trx_AR_HPEntry_Main (
    Fin_AR_HPEntry_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_CAItem_Code int NULL,
    CONSTRAINT PK_Trx_AR_HPEntry_Main PRIMARY KEY (Fin_AR_HPEntry_Code)
)
