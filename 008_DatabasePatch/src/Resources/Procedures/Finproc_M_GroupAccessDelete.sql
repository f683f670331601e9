ALTER PROCEDURE Finproc_M_GroupAccessDelete
    @GroupId int,
    @CompanyID int
AS
DELETE FROM M_GroupAccess WHERE GroupId = @GroupId AND CompanyID = @CompanyID
