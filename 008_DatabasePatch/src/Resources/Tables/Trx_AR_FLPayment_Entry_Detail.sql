CREATE TABLE Trx_AR_FLPayment_Entry_Detail (
    Fin_AR_FLPaymentEntry_Code int NULL,
    DataType nvarchar(20) NULL,
    Principle numeric(22, 7) NULL,
    Interest numeric(22, 7) NULL
)
