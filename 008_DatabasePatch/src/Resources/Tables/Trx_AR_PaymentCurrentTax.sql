CREATE TABLE Trx_AR_PaymentCurrentTax (
    Fin_AR_PaymentCurrentTax_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    Remark nvarchar(500) NULL,
    Amount numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_PaymentCurrentTax PRIMARY KEY (Fin_AR_PaymentCurrentTax_Code)
)
