ALTER PROCEDURE Finproc_M_AR_LocationDelete
    @Fin_AR_Location_Code int
AS
DELETE FROM M_AR_Location WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
