-- One transfer with its period, the asset items it moves from and to and their types of financing (what
-- the audit trail records when the transfer is deleted).
ALTER PROCEDURE Finproc_Trx_AR_Transfer_Retrieve
(
    @sCompanyID nvarchar(20),
    @Fin_AR_Trsf_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT A.FiscalYear, A.FiscalMonth, B.Code AS FromCode, B.Description AS FromDescription,
           C.Code AS ToCode, C.Description AS ToDescription,
           D.Description AS FromTypeFinancingDesc, E.Description AS ToTypeFinancingDesc
    FROM Trx_AR_Transfer_Main A
         INNER JOIN M_AR_AssetItem B ON A.Fin_From_AR_Item_Code = B.Fin_AR_Item_Code
         INNER JOIN M_AR_AssetItem C ON A.Fin_To_AR_Item_Code = C.Fin_AR_Item_Code
         LEFT JOIN M_SystemParameter D ON B.TypeOfFinancingCode = D.ParameterID AND D.ParameterType = 'FINANCINGTYPE'
         LEFT JOIN M_SystemParameter E ON C.TypeOfFinancingCode = E.ParameterID AND E.ParameterType = 'FINANCINGTYPE'
    WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.Fin_AR_Trsf_Code = @Fin_AR_Trsf_Code
END
