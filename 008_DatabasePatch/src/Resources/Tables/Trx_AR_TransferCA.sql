CREATE TABLE Trx_AR_TransferCA (
    Fin_AR_TransferCA_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_From_BizSource_Code int NULL,
    Fin_AR_To_BizSource_Code int NULL,
    Amount numeric(22, 7) NULL,
    Remarks nvarchar(500) NULL,
    CONSTRAINT PK_Trx_AR_TransferCA PRIMARY KEY (Fin_AR_TransferCA_Code)
)
