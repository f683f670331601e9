CREATE TABLE Trx_AR_NonDeductableExpensesPD (
    Fin_AR_NonDeductExpPD_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_AccCode int NULL,
    Fin_AR_BizSource_Code int NULL,
    Fin_AR_Location_Code int NULL,
    Fin_AR_Department_Code int NULL,
    Amount numeric(22, 7) NULL,
    Fin_AR_Offset_AccCode int NULL,
    OffSetAmt numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_NonDeductableExpensesPD PRIMARY KEY (Fin_AR_NonDeductExpPD_Code)
)
