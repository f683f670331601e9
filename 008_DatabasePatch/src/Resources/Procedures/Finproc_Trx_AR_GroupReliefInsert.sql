-- Adds one row of group relief (Trx_AR_GroupRelief).
ALTER PROCEDURE Finproc_Trx_AR_GroupReliefInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @GroupReliefType nvarchar(20),
    @Description nvarchar(100),
    @Amount numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of group relief; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_GroupRelief (CompanyID, FiscalYear, Fin_AR_BizSource_Code, GroupReliefType, Description, Amount)
    VALUES (@CompanyID, @FiscalYear, @Fin_AR_BizSource_Code, @GroupReliefType, @Description, @Amount)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
