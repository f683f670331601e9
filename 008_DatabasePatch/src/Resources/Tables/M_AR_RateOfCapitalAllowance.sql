CREATE TABLE M_AR_RateOfCapitalAllowance (
    Fin_Class_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    Code nvarchar(20) NULL,
    Description nvarchar(100) NULL,
    InitialAllowanceRate float NULL,
    AnnualAllowanceRate float NULL,
    CONSTRAINT PK_M_AR_RateOfCapitalAllowance PRIMARY KEY (Fin_Class_Code)
)
