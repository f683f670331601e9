ALTER PROCEDURE Finproc_M_New_UserGroupInsert
    @Fin_UserGroupCode int = NULL,
    @GroupName nvarchar(20),
    @Description nvarchar(100),
    @AccCodeRtn int = NULL OUTPUT
AS
INSERT INTO M_New_UserGroup (GroupName, Description) VALUES (@GroupName, @Description)
SET @AccCodeRtn = SCOPE_IDENTITY()
