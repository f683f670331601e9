CREATE TABLE M_SystemAccCode (
    Description nvarchar(100) NULL,
    GroupType nvarchar(50) NULL,
    ParameterID nvarchar(50) NOT NULL,
    ParameterType nvarchar(50) NOT NULL,
    CONSTRAINT PK_M_SystemAccCode PRIMARY KEY (ParameterType, ParameterID)
)
-- The income and expenditure categories that account codes and the COA mapping take (ParameterID as the code names them).
INSERT INTO M_SystemAccCode (ParameterType, ParameterID, GroupType, Description) VALUES
    ('IncomeExpenditure', 'NonBusinessIncome', 'Income', 'Non-business income'),
    ('IncomeExpenditure', 'DeferredIncomeTD', 'Income', 'Deferred income'),
    ('IncomeExpenditure', 'DispGainLoss', 'Income', 'Gain or loss on disposal'),
    ('IncomeExpenditure', 'NonDeductExpensesPD', 'Expenses', 'Non-deductible expenses'),
    ('IncomeExpenditure', 'NonDeductExpensesTD', 'Expenses', 'Non-deductible expenses (temporary difference)'),
    ('IncomeExpenditure', 'DoubleDeductNonTaxPD', 'Expenses', 'Double deduction'),
    ('IncomeExpenditure', 'ExpendUnrealGainTD', 'Expenses', 'Expenditures and unrealised gains'),
    ('IncomeExpenditure', 'DepnSys', 'Expenses', 'Depreciation'),
    ('IncomeExpenditure', 'FLIntExpNonHPIntSys', 'Expenses', 'Finance lease interest'),
    ('IncomeExpenditure', 'HPIntSys', 'Expenses', 'Hire purchase interest')
