CREATE TABLE Trx_AR_NonBusinessIncome (
    Fin_AR_NonBusinessIncome_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_AccCode int NULL,
    Fin_AR_BizSource_Code int NULL,
    Fin_AR_Location_Code int NULL,
    Fin_AR_Department_Code int NULL,
    HistoricalAdjustment numeric(22, 7) NULL,
    IncomeCurrentYear numeric(22, 7) NULL,
    ClosingBalance numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_NonBusinessIncome PRIMARY KEY (Fin_AR_NonBusinessIncome_Code)
)
