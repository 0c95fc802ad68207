Namespace CoreEnum
''' <summary>
''' Byte-backed; none is 0, the default for an unassigned user type.
''' </summary>
Public Enum UserTypeEnum As Byte
    none = 0
    Production = 1
    Setup = 2
    Login = 3
End Enum
End Namespace
