Namespace CoreEnum
''' <summary>
''' Byte-backed; none is 0, the default for an unassigned user type.
''' </summary>
Public Enum UserTypeEnum As Byte
    none = 0
    Production = 1
    Setup = 2
    Login = 3
    ' The same user types under the other names that callers use.
    ProductionUser = Production : User = Production : [Operator] = Production
    SetupUser = Setup : utSetupUser = Setup : CtSetup = Setup : Technician = Setup : TechnicalService = Setup
End Enum
End Namespace
