CREATE TABLE Sys_SystemPatch (
    UserSecurities bit NULL
)
