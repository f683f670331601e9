ALTER PROCEDURE Finproc_M_New_GroupAccessInsert
    @Fin_UserGroupCode int,
    @UserPrivilege_DetailCode nvarchar(50),
    @Ga_Save bit,
    @Ga_Process bit,
    @Ga_Delete bit,
    @Ga_View bit
AS
INSERT INTO M_New_GroupAccess (Fin_UserGroupCode, UserPrivilege_DetailCode, GA_Save, GA_Process, GA_Delete, GA_View)
VALUES (@Fin_UserGroupCode, @UserPrivilege_DetailCode, @Ga_Save, @Ga_Process, @Ga_Delete, @Ga_View)
