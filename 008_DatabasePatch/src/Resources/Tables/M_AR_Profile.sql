CREATE TABLE M_AR_Profile (
    ClaimIADispose bit NULL,
    CompanyID int NOT NULL,
    Fin_AR_BizSource_Code int NULL,
    Fin_AR_Department_Code int NULL,
    Fin_AR_Location_Code int NULL,
    CONSTRAINT PK_M_AR_Profile PRIMARY KEY (CompanyID)
)
