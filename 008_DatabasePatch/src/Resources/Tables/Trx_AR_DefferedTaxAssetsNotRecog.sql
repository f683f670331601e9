CREATE TABLE Trx_AR_DefferedTaxAssetsNotRecog (
    Fin_AR_DeferTax_AssetNotRecog_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    FiscalYear nvarchar(20) NOT NULL,
    FiscalMonth nvarchar(20) NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    HistoricalAdjustment numeric(22, 7) NULL,
    CurrentAmount numeric(22, 7) NULL,
    CONSTRAINT PK_Trx_AR_DefferedTaxAssetsNotRecog PRIMARY KEY (Fin_AR_DeferTax_AssetNotRecog_Code)
)
