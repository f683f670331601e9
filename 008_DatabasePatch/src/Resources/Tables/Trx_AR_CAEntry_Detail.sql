CREATE TABLE Trx_AR_CAEntry_Detail (
    Fin_AR_CAEntry_Code int NULL,
    DataType nvarchar(20) NULL,
    HistoricalAdjustment numeric(22, 7) NULL,
    Addition numeric(22, 7) NULL,
    AdjImpairment numeric(22, 7) NULL,
    YearEndAmt numeric(22, 7) NULL
)
