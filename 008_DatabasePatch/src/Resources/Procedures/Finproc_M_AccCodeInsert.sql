ALTER PROCEDURE Finproc_M_AccCodeInsert
    @CompanyID nvarchar(20),
    @Description nvarchar(100),
    @GroupType nvarchar(20),
    @AccCode int = 0,
    @AccCodeRtn int = NULL OUTPUT
AS
INSERT INTO M_AccCode (CompanyID, Description, GroupType) VALUES (CAST(@CompanyID AS int), @Description, @GroupType)
SET @AccCodeRtn = SCOPE_IDENTITY()
