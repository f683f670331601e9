ALTER PROCEDURE Finproc_M_UserUpdate
    @LoginId int,
    @UserLogin nvarchar(20),
    @UserName nvarchar(100),
    @UserPassword nvarchar(20),
    @LoginIdRtn int = NULL
AS
-- A user saved without a group of its own (GroupId NULL) gets 0, as Finproc_M_UserInsert writes it.
UPDATE M_User SET UserLogin = @UserLogin, UserName = @UserName, UserPassword = @UserPassword, GroupId = ISNULL(GroupId, 0) WHERE LoginId = @LoginId
