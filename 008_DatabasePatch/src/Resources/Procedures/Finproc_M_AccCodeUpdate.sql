ALTER PROCEDURE Finproc_M_AccCodeUpdate
    @CompanyID nvarchar(20),
    @Description nvarchar(100),
    @GroupType nvarchar(20),
    @AccCode int,
    @AccCodeRtn int = NULL OUTPUT
AS
UPDATE M_AccCode SET Description = @Description, GroupType = @GroupType
WHERE CompanyID = CAST(@CompanyID AS int) AND AccCode = @AccCode
SET @AccCodeRtn = @AccCode
