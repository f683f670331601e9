CREATE TABLE Trx_AR_Disposal_Main (
    Fin_AR_Disposal_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_Item_Code int NULL,
    Fin_AR_CAItem_Code int NULL,
    Remarks nvarchar(500) NULL,
    Clawback bit NULL,
    CONSTRAINT PK_Trx_AR_Disposal_Main PRIMARY KEY (Fin_AR_Disposal_Code)
)
