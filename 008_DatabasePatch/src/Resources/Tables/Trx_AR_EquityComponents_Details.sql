CREATE TABLE Trx_AR_EquityComponents_Details (
    Fin_AR_EquityComponents_Code int NULL,
    CodeType nvarchar(20) NULL,
    CarryAmount numeric(22, 7) NULL
)
