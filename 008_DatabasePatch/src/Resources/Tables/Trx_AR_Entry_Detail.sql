CREATE TABLE Trx_AR_Entry_Detail (
    Fin_AR_Entry_Code int NULL,
    DataType nvarchar(20) NULL,
    CodeType nvarchar(20) NULL,
    HistoricalAdjustment numeric(22, 7) NULL,
    Addition numeric(22, 7) NULL,
    AdjImpairment numeric(22, 7) NULL
)
