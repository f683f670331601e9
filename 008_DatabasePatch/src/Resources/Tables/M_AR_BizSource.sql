CREATE TABLE M_AR_BizSource (
    Fin_AR_BizSource_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    Code nvarchar(20) NULL,
    Description nvarchar(100) NULL,
    CONSTRAINT PK_M_AR_BizSource PRIMARY KEY (Fin_AR_BizSource_Code)
)
