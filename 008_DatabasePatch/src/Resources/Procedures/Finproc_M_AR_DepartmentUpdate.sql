ALTER PROCEDURE Finproc_M_AR_DepartmentUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_Department_Code int
AS
UPDATE M_AR_Department SET Code = @Code, Description = @Description
WHERE CompanyID = @CompanyID AND Fin_AR_Department_Code = @Fin_AR_Department_Code
