CREATE TABLE Trx_AR_HPEntry_Detail (
    Fin_AR_HPEntry_Code int NULL,
    DataType nvarchar(20) NULL,
    PrincipleAmt numeric(22, 7) NULL,
    InterestSuspenceAmt numeric(22, 7) NULL
)
