ALTER PROCEDURE Finproc_M_GroupAccessDeleteSec
    @GroupId int
AS
DELETE FROM M_GroupAccess WHERE GroupId = @GroupId
