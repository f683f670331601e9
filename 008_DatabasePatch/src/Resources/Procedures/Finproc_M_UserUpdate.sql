ALTER PROCEDURE Finproc_M_UserUpdate
    @LoginId int,
    @UserLogin nvarchar(20),
    @UserName nvarchar(100),
    @UserPassword nvarchar(20),
    @LoginIdRtn int = NULL
AS
UPDATE M_User SET UserLogin = @UserLogin, UserName = @UserName, UserPassword = @UserPassword WHERE LoginId = @LoginId
