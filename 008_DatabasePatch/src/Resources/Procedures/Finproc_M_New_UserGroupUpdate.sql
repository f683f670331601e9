ALTER PROCEDURE Finproc_M_New_UserGroupUpdate
    @Fin_UserGroupCode int,
    @GroupName nvarchar(20),
    @Description nvarchar(100),
    @AccCodeRtn int = NULL
AS
UPDATE M_New_UserGroup SET GroupName = @GroupName, Description = @Description WHERE Fin_UserGroupCode = @Fin_UserGroupCode
