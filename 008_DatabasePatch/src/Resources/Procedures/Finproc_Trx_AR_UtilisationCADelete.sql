-- Removes one utilisation of capital allowances of a business source in a period (Trx_AR_UtilisationCA).
ALTER PROCEDURE Finproc_Trx_AR_UtilisationCADelete
(
    @Fin_AR_UtilisationCA_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_UtilisationCA WHERE Fin_AR_UtilisationCA_Code = @Fin_AR_UtilisationCA_Code
END
