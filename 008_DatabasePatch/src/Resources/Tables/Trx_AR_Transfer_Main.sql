CREATE TABLE Trx_AR_Transfer_Main (
    Fin_AR_Trsf_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_From_AR_Item_Code int NULL,
    Fin_To_AR_Item_Code int NULL,
    Fin_From_AR_CAItem_Code int NULL,
    Fin_To_AR_CAItem_Code int NULL,
    Remarks nvarchar(500) NULL,
    CONSTRAINT PK_Trx_AR_Transfer_Main PRIMARY KEY (Fin_AR_Trsf_Code)
)
