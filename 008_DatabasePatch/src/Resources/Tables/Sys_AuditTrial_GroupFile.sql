CREATE TABLE Sys_AuditTrial_GroupFile (
    AuditTrialID int IDENTITY(1,1) NOT NULL,
    CompanyID int NOT NULL,
    CompanyName nvarchar(255) NULL,
    UserName nvarchar(255) NULL,
    Remarks nvarchar(500) NULL,
    Action nvarchar(50) NULL,
    TrxDate datetime NULL DEFAULT (GETDATE()),
    CONSTRAINT PK_Sys_AuditTrial_GroupFile PRIMARY KEY (AuditTrialID)
)
