CREATE TABLE M_SystemAccCode (
    Description nvarchar(100) NULL,
    GroupType nvarchar(50) NULL,
    ParameterID nvarchar(50) NOT NULL,
    ParameterType nvarchar(50) NOT NULL,
    CONSTRAINT PK_M_SystemAccCode PRIMARY KEY (ParameterType, ParameterID)
)
