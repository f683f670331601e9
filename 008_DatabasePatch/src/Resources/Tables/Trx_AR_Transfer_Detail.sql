CREATE TABLE Trx_AR_Transfer_Detail (
    Fin_AR_Trsf_Code int NULL,
    DataType nvarchar(20) NULL,
    CVAmt numeric(22, 7) NULL,
    APAmt numeric(22, 7) NULL,
    ResidualAmt numeric(22, 7) NULL
)
