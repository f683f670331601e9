ALTER PROCEDURE Finproc_M_AR_BizSourceDelete
    @Fin_AR_BizSource_Code int
AS
DELETE FROM M_AR_BizSource WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
