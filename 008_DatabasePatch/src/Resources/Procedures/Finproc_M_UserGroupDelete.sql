ALTER PROCEDURE Finproc_M_UserGroupDelete
    @Id int
AS
DELETE FROM M_UserGroup_Details WHERE GroupId = @Id
