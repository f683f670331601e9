CREATE TABLE Trx_AR_Disposal_Detail (
    Fin_AR_Disposal_Code int NULL,
    DataType nvarchar(20) NULL,
    DisposalProceed numeric(22, 7) NULL,
    Cost numeric(22, 7) NULL,
    AccumulatedDepreciation numeric(22, 7) NULL,
    TWDV numeric(22, 7) NULL,
    NotionAllowance numeric(22, 7) NULL,
    FLCreditor numeric(22, 7) NULL
)
