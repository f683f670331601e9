ALTER PROCEDURE Finproc_Trx_AR_COAMappingDelete
    @CompanyID int
AS
DELETE FROM Trx_AR_COAMapping WHERE CompanyID = @CompanyID
