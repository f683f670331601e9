CREATE TABLE M_AR_SubCategory (
    Fin_AR_SubCategory_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    Code nvarchar(20) NULL,
    Description nvarchar(100) NULL,
    Fin_AR_MainCategory_Code int NULL,
    CONSTRAINT PK_M_AR_SubCategory PRIMARY KEY (Fin_AR_SubCategory_Code)
)
