''' <summary>
''' Three enumerations with explicit values from 1, so zero names no member.
''' </summary>
Public Enum JobType
    [Single] = 1
    All = 2
End Enum
Public Enum PatchType
    upgrade = 1
    upload = 2
End Enum
Public Enum MenuStatus
    inserted = 1
    updated = 2
End Enum
