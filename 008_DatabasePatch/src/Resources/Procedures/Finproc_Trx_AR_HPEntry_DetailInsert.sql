-- Adds one detail row of a hire-purchase instalment entry (Trx_AR_HPEntry_Detail) under its header.
ALTER PROCEDURE Finproc_Trx_AR_HPEntry_DetailInsert
(
    @Fin_AR_HPEntry_Code int,
    @DataType nvarchar(20),
    @PrincipleAmt numeric(22, 7),
    @InterestSuspenceAmt numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_HPEntry_Detail (Fin_AR_HPEntry_Code, DataType, PrincipleAmt, InterestSuspenceAmt)
    VALUES (@Fin_AR_HPEntry_Code, @DataType, @PrincipleAmt, @InterestSuspenceAmt)
END
