ALTER PROCEDURE Finproc_M_AR_DepartmentDelete
    @Fin_AR_Department_Code int
AS
DELETE FROM M_AR_Department WHERE Fin_AR_Department_Code = @Fin_AR_Department_Code
