CREATE TABLE Trx_AR_Entry_Main (
    Fin_AR_Entry_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_Item_Code int NULL,
    CONSTRAINT PK_Trx_AR_Entry_Main PRIMARY KEY (Fin_AR_Entry_Code)
)
