ALTER PROCEDURE Finproc_M_New_UserGroupDelete
    @Fin_UserGroupCode int
AS
DELETE FROM M_New_UserGroup WHERE Fin_UserGroupCode = @Fin_UserGroupCode
