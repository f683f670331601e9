ALTER PROCEDURE Finproc_M_UserInsert
    @LoginId int = NULL,
    @UserLogin nvarchar(20),
    @UserName nvarchar(100),
    @UserPassword nvarchar(20),
    @LoginIdRtn int = NULL OUTPUT
AS
-- GroupId is the user's own group, which the log-in reads (clsLogin, clsConnection): 1 and 2 are the seeded
-- logins'; a user made in User Account has none (0) and gets a group per company in M_UserGroup_Access (clsUser).
INSERT INTO M_User (UserLogin, UserName, UserPassword, GroupId) VALUES (@UserLogin, @UserName, @UserPassword, 0)
SET @LoginIdRtn = SCOPE_IDENTITY()
