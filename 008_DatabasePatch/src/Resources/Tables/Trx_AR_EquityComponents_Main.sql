CREATE TABLE Trx_AR_EquityComponents_Main (
    Fin_AR_EquityComponents_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_Item_Code int NULL,
    PreviousYearTaxRate numeric(22, 7) NULL,
    CurrentYearTaxRate numeric(22, 7) NULL,
    LessIncomeComponent numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_EquityComponents_Main PRIMARY KEY (Fin_AR_EquityComponents_Code)
)
