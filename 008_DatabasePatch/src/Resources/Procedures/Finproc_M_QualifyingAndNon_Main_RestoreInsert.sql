ALTER PROCEDURE Finproc_M_QualifyingAndNon_Main_RestoreInsert
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @SubCategoryID int,
    @DataType nvarchar(20),
    @CodeType nvarchar(20),
    @HistoricalAdjustment numeric(22, 7),
    @Addition numeric(22, 7),
    @Disposal numeric(22, 7),
    @FinanceType nvarchar(20)
AS
INSERT INTO M_QualifyingAndNon_Main (CompanyID, FiscalYear, FiscalMonth, SubCategoryID, DataType, CodeType, HistoricalAdjustment,
    Addition, Disposal, FinanceType)
VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @SubCategoryID, @DataType, @CodeType, @HistoricalAdjustment,
    @Addition, @Disposal, @FinanceType)
