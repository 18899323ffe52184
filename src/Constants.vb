''' <summary>
''' Enumerations of status, component-type, temperature-class and phase-list codes, where
''' Status.Free and TemperatureClass.Free are -1.
''' </summary>
Public Enum Status
    [Free] = -1
    Normal = 1
    Absent = 0
    ExSystem = 3
    Unknown = 100
End Enum
Public Enum CompType
    None = 0
    Amount = 1
    Mass = 2
End Enum
Public Enum TemperatureClass
    [Free] = -1
    Normal = 1
End Enum
Public Enum PhaseListType
    Initial = 1
    Active = 2
End Enum
