CREATE PROCEDURE Finproc_M_ComputationDepreciation_Select
    @CompanyID int
AS
-- The company's settings for the computation of depreciation.
SELECT DepValue1, DepValue2, DepAsset, DepDisposal FROM M_CompanyProfile WHERE CompanyID = @CompanyID
