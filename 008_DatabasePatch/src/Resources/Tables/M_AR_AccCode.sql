CREATE TABLE M_AR_AccCode (
    Fin_AR_AccCode int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    Code nvarchar(20) NULL,
    Description nvarchar(100) NULL,
    DataType nvarchar(20) NULL,
    Fin_AR_Offset_AccCode int NULL,
    CONSTRAINT PK_M_AR_AccCode PRIMARY KEY (Fin_AR_AccCode)
)
