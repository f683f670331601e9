ALTER PROCEDURE Finproc_M_QualifyingAndNon_Details_RestoreInsert
    @CompanyID int,
    @Description nvarchar(100),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @DataType nvarchar(20),
    @CodeType nvarchar(20),
    @FromSubCategoryID int,
    @ToSubCategoryID int,
    @Amount numeric(22, 7),
    @FromType nvarchar(20),
    @ToType nvarchar(20)
AS
INSERT INTO M_QualifyingAndNon_Details (CompanyID, Description, FiscalYear, FiscalMonth, DataType, CodeType, FromSubCategoryID,
    ToSubCategoryID, Amount, FromType, ToType)
VALUES (@CompanyID, @Description, @FiscalYear, @FiscalMonth, @DataType, @CodeType, @FromSubCategoryID,
    @ToSubCategoryID, @Amount, @FromType, @ToType)
