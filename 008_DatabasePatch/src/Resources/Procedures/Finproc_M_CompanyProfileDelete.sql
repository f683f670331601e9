ALTER PROCEDURE Finproc_M_CompanyProfileDelete
    @CompanyID int
AS
DELETE FROM M_CompanyProfile WHERE CompanyID = @CompanyID
