-- Adds one detail row of a equity-component entry (Trx_AR_EquityComponents_Details) under its header.
ALTER PROCEDURE Finproc_Trx_AR_EquityComponents_DetailsInsert
(
    @Fin_AR_EquityComponents_Code int,
    @CodeType nvarchar(20),
    @CarryAmount numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_EquityComponents_Details (Fin_AR_EquityComponents_Code, CodeType, CarryAmount)
    VALUES (@Fin_AR_EquityComponents_Code, @CodeType, @CarryAmount)
END
