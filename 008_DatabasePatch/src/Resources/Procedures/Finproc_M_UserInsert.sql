ALTER PROCEDURE Finproc_M_UserInsert
    @LoginId int = NULL,
    @UserLogin nvarchar(20),
    @UserName nvarchar(100),
    @UserPassword nvarchar(20),
    @LoginIdRtn int = NULL OUTPUT
AS
INSERT INTO M_User (UserLogin, UserName, UserPassword) VALUES (@UserLogin, @UserName, @UserPassword)
SET @LoginIdRtn = SCOPE_IDENTITY()
