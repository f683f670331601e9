CREATE OR ALTER PROCEDURE Finproc_Trx_GroupReliefUpdate
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @GroupReliefType nvarchar(20),
    @GroupReliefCode nvarchar(20),
    @Description nvarchar(100),
    @Amount nvarchar(100),
    @AdjIncomeLosses nvarchar(100),
    @ResultReturn nvarchar(20) = NULL OUTPUT
AS
DECLARE @Used numeric(22, 7)
SELECT @Used = ISNULL(SUM(Amount), 0) FROM Trx_GroupRelief
WHERE CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear AND GroupReliefType = @GroupReliefType
  AND GroupReliefCode <> CAST(@GroupReliefCode AS int)
IF @Used + CAST(@Amount AS numeric(22, 7)) > CAST(@AdjIncomeLosses AS numeric(22, 7))
BEGIN
    SET @ResultReturn = '1'
    RETURN
END
UPDATE Trx_GroupRelief SET FiscalYear = @FiscalYear, GroupReliefType = @GroupReliefType, Description = @Description,
    Amount = CAST(@Amount AS numeric(22, 7)), AdjIncomeLosses = CAST(@AdjIncomeLosses AS numeric(22, 7))
WHERE GroupReliefCode = CAST(@GroupReliefCode AS int) AND CompanyID = CAST(@CompanyID AS int)
SET @ResultReturn = '0'
