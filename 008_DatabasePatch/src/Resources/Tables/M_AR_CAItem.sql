CREATE TABLE M_AR_CAItem (
    Fin_AR_CAItem_Code int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    Code nvarchar(20) NULL,
    Description nvarchar(100) NULL,
    Fin_AR_Item_Code int NULL,
    DateOfPurchase datetime NULL,
    Fin_Class_Code int NULL,
    AnnualAllowanceRateFactor bit NULL,
    CONSTRAINT PK_M_AR_CAItem PRIMARY KEY (Fin_AR_CAItem_Code)
)
