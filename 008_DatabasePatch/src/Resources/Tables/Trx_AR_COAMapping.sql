CREATE TABLE Trx_AR_COAMapping (
    CompanyID int NOT NULL,
    Code nvarchar(20) NULL,
    Description nvarchar(100) NULL,
    AccType nvarchar(20) NULL,
    AccCat nvarchar(20) NULL,
    Fin_AR_AccCode int NULL,
    Fin_AR_BizSource_Code int NULL,
    Fin_AR_Location_Code int NULL,
    Fin_AR_Department_Code int NULL
)
