ALTER PROCEDURE Finproc_M_AR_AccCodeDelete
    @Fin_AR_AccCode int
AS
DELETE FROM M_AR_AccCode WHERE Fin_AR_AccCode = @Fin_AR_AccCode
