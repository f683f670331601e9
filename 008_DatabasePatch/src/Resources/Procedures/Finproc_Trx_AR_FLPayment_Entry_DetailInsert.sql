-- Adds one detail row of a finance-lease payment (principal and interest) (Trx_AR_FLPayment_Entry_Detail) under its header.
ALTER PROCEDURE Finproc_Trx_AR_FLPayment_Entry_DetailInsert
(
    @Fin_AR_FLPaymentEntry_Code int,
    @DataType nvarchar(20),
    @Principle numeric(22, 7),
    @Interest numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_FLPayment_Entry_Detail (Fin_AR_FLPaymentEntry_Code, DataType, Principle, Interest)
    VALUES (@Fin_AR_FLPaymentEntry_Code, @DataType, @Principle, @Interest)
END
