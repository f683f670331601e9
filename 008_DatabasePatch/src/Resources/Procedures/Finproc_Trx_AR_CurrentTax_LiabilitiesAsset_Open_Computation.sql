-- Current tax liabilities / assets of a period: balance brought forward, the provision on the chargeable income, under / over provision and payments.
ALTER PROCEDURE Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nCurrentProvision numeric(22, 7) OUTPUT,
    @nTaxAtSource numeric(22, 7) OUTPUT,
    @nPaymentRecovery numeric(22, 7) OUTPUT,
    @nUnderOver numeric(22, 7) OUTPUT,
    @nBalanceBF numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @Tax numeric(22, 7), @YearTax numeric(22, 7), @YearOf nvarchar(20)
    DECLARE @Open numeric(22, 7), @Y nvarchar(20), @M nvarchar(20), @NextY nvarchar(20), @NextM nvarchar(20), @Last int
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- The screen stands on the system source (Combine), under which no entry is made: it and 0 take every source.
    IF EXISTS (SELECT 1 FROM M_AR_BizSource WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND IsSystem = 1)
        SET @Fin_AR_BizSource_Code = 0
    SET @nBalanceBF = 0.0
    SET @Last = 0
    SET @Y = NULL
    -- Period by period from the company's first: every earlier period's closing balance is brought
    -- forward; the last pass is the period asked for.
    WHILE 1 = 1
    BEGIN
        SET @NextY = NULL
        SELECT TOP 1 @NextY = FiscalYear, @NextM = FiscalMonth FROM M_Period
         WHERE CompanyID = @CompanyID
           AND (@Y IS NULL OR CAST(FiscalYear AS int) > CAST(@Y AS int) OR (FiscalYear = @Y AND CAST(FiscalMonth AS int) > CAST(@M AS int)))
           AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
         ORDER BY CAST(FiscalYear AS int), CAST(FiscalMonth AS int)
        IF @NextY IS NULL
        BEGIN
            SET @Last = 1
            SET @Y = @sYear
            SET @M = @sPeriod
        END
        ELSE
        BEGIN
            SET @Y = @NextY
            SET @M = @NextM
        END

        -- The provision: the tax charge of the computation of chargeable income (as the reports take it), year
        -- to date, less what the year's earlier periods provided. An earlier period with another of its year after
        -- it, before the period asked for, leaves its share to that one (the balance brought forward is the same).
        SET @nCurrentProvision = 0.0
        IF @Last = 1 OR NOT EXISTS (SELECT 1 FROM M_Period WHERE CompanyID = @CompanyID AND FiscalYear = @Y AND CAST(FiscalMonth AS int) > CAST(@M AS int)
                                    AND (FiscalYear <> @sYear OR CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
        BEGIN
            EXEC Finproc_Rpt_AR_ComputationIncome @Y, @M, @sCompanyID, @Fin_AR_BizSource_Code, 0, @TaxCharge = @Tax OUTPUT
            SET @nCurrentProvision = @Tax - CASE WHEN @Y = @YearOf THEN @YearTax ELSE 0.0 END
            SET @YearOf = @Y
            SET @YearTax = @Tax
        END
        -- No AR table holds tax deducted at source: nothing is set against the liability for it.
        SET @nTaxAtSource = 0.0
        -- Payments reduce the liability, recoveries (negative payments) raise it.
        SELECT @nPaymentRecovery = -ISNULL(SUM(Amount), 0) FROM Trx_AR_PaymentCurrentTax WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @Y AND CAST(FiscalMonth AS int) = CAST(@M AS int)
        SELECT @nUnderOver = ISNULL(SUM(Amount), 0) FROM Trx_AR_UnderOverProvCurrentTax WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @Y AND CAST(FiscalMonth AS int) = CAST(@M AS int)
        IF @Last = 1
            BREAK
        -- An earlier period: its opening adjustment and its movements are brought forward.
        SELECT @Open = ISNULL(SUM(Amount), 0) FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WHERE CompanyID = @CompanyID AND (@Fin_AR_BizSource_Code = 0 OR Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code) AND FiscalYear = @Y AND CAST(FiscalMonth AS int) = CAST(@M AS int)
        SET @nBalanceBF = @nBalanceBF + @Open + @nCurrentProvision + @nTaxAtSource + @nPaymentRecovery + @nUnderOver
    END
END
