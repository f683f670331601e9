ALTER PROCEDURE Finproc_Trx_AR_COAMappingRetrieve
    @CompanyID int
AS
-- Eight tables, in the order of the export's sheets: the mapping (sheet COA, with descriptions
-- as the import reads them), Acc types, Acc categories, income and expenditure codes, system Acc
-- categories, business sources, locations, departments.
SELECT A.Code AS TBCode, A.Description AS TBDesc, T.Description AS AccType, C.Description AS AccCat,
    E.Code AS ExpCode, E.Description AS ExpDesc, B.Description AS BizSource, L.Description AS Location,
    D.Description AS Department
FROM Trx_AR_COAMapping A
LEFT JOIN M_SystemParameter T ON T.ParameterType = 'COAMappingType' AND T.ParameterID = A.AccType
LEFT JOIN M_SystemAccCode C ON C.ParameterType = 'IncomeExpenditure' AND C.ParameterID = A.AccCat
LEFT JOIN M_AR_AccCode E ON E.Fin_AR_AccCode = A.Fin_AR_AccCode
LEFT JOIN M_AR_BizSource B ON B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
LEFT JOIN M_AR_Location L ON L.Fin_AR_Location_Code = A.Fin_AR_Location_Code
LEFT JOIN M_AR_Department D ON D.Fin_AR_Department_Code = A.Fin_AR_Department_Code
WHERE A.CompanyID = @CompanyID
ORDER BY A.Code

SELECT Description FROM M_SystemParameter WHERE ParameterType = 'COAMappingType' ORDER BY Description

SELECT Description, GroupType FROM M_SystemAccCode WHERE ParameterType = 'IncomeExpenditure' ORDER BY Description

SELECT C.Description AS AccCategory, A.Code AS ExpCode, A.Description AS ExpDescription
FROM M_AR_AccCode A
LEFT JOIN M_SystemAccCode C ON C.ParameterType = 'IncomeExpenditure' AND C.ParameterID = A.DataType
WHERE A.CompanyID = @CompanyID
ORDER BY C.Description, A.Code

SELECT Description, GroupType FROM M_SystemAccCode WHERE ParameterType <> 'IncomeExpenditure' ORDER BY Description

SELECT Code, Description FROM M_AR_BizSource WHERE CompanyID = @CompanyID ORDER BY Code

SELECT Code, Description FROM M_AR_Location WHERE CompanyID = @CompanyID ORDER BY Code

SELECT Code, Description FROM M_AR_Department WHERE CompanyID = @CompanyID ORDER BY Code
