-- Adds one detail row of a disposal (Trx_AR_Disposal_Detail) under its header.
ALTER PROCEDURE Finproc_Trx_AR_Disposal_DetailInsert
(
    @Fin_AR_Disposal_Code int,
    @DataType nvarchar(20),
    @DisposalProceed numeric(22, 7),
    @Cost numeric(22, 7),
    @AccumulatedDepreciation numeric(22, 7),
    @TWDV numeric(22, 7),
    @NotionAllowance numeric(22, 7),
    @FLCreditor numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_Disposal_Detail (Fin_AR_Disposal_Code, DataType, DisposalProceed, Cost, AccumulatedDepreciation, TWDV, NotionAllowance, FLCreditor)
    VALUES (@Fin_AR_Disposal_Code, @DataType, @DisposalProceed, @Cost, @AccumulatedDepreciation, @TWDV, @NotionAllowance, @FLCreditor)
END
