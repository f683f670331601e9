-- One disposal with its period, its asset item and the item's type of financing (what the audit trail
-- records when the disposal is deleted).
ALTER PROCEDURE Finproc_Trx_AR_Disposal_Retrieve
(
    @sCompanyID nvarchar(20),
    @Fin_AR_Disposal_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT A.FiscalYear, A.FiscalMonth, B.Code, B.Description, C.Description AS TypeFinancingDesc
    FROM Trx_AR_Disposal_Main A
         LEFT JOIN M_AR_CAItem K ON K.Fin_AR_CAItem_Code = A.Fin_AR_CAItem_Code
         INNER JOIN M_AR_AssetItem B ON B.Fin_AR_Item_Code = ISNULL(NULLIF(A.Fin_AR_Item_Code, 0), K.Fin_AR_Item_Code)
         LEFT JOIN M_SystemParameter C ON B.TypeOfFinancingCode = C.ParameterID AND C.ParameterType = 'FINANCINGTYPE'
    WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.Fin_AR_Disposal_Code = @Fin_AR_Disposal_Code
END
