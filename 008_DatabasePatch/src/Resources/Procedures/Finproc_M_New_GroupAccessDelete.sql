ALTER PROCEDURE Finproc_M_New_GroupAccessDelete
    @Fin_UserGroupCode int
AS
DELETE FROM M_New_GroupAccess WHERE Fin_UserGroupCode = @Fin_UserGroupCode
