''' <summary>
''' Temperature and pressure unit handling is grouped into two nested static classes. Each pairs an
''' enum with full and short display names, finds a unit from its short name, and converts between
''' the user's unit and the internal unit, Kelvin or Pascal. ToInternal and ToUser are inverses, so
''' a value passed through one and then the other comes back unchanged apart from rounding. Every
''' Select has a fallback for an unlisted value: it asserts in debug builds and returns Kelvin,
''' Pascal or the input value.
''' </summary>
Public NotInheritable Class Units

    ''' <summary>
    ''' The private constructor keeps the class from being instantiated, so only the nested classes'
    ''' shared members are used.
    ''' </summary>
    Private Sub New()
    End Sub

    Public NotInheritable Class Temperature
        Public Enum Unit
            Kelvin
            Celsius
            Fahrenheit
            Rankine
        End Enum

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns the full unit name for display; an enum value outside the four listed asserts
        ''' and yields Kelvin.
        ''' </summary>
        Public Shared ReadOnly Property Name(ByVal Unit As Unit) As String
            Get
                Select Case Unit
                    Case Temperature.Unit.Kelvin : Return "Kelvin"
                    Case Temperature.Unit.Celsius : Return "Celsius"
                    Case Temperature.Unit.Fahrenheit : Return "Fahrenheit"
                    Case Temperature.Unit.Rankine : Return "Rankine"
                    Case Else
                        Debug.Assert(False, "Temperature UNIT not implemented: " & Unit)
                        Return "Kelvin"
                End Select
            End Get
        End Property
        ''' <summary>
        ''' FromShortName matches against these same strings, so changing a symbol here also changes
        ''' which text is parsed back to that unit.
        ''' </summary>
        Public Shared ReadOnly Property ShortName(ByVal Unit As Unit) As String
            Get
                Select Case Unit
                    Case Temperature.Unit.Kelvin : Return "K"
                    Case Temperature.Unit.Celsius : Return "°C"
                    Case Temperature.Unit.Fahrenheit : Return "°F"
                    Case Temperature.Unit.Rankine : Return "R"
                    Case Else
                        Debug.Assert(False, "Temperature UNIT not implemented: " & Unit)
                        Return "K"
                End Select
            End Get
        End Property
        Public Shared Function FromShortName(ByVal ShortName As String) As Unit
            ' Each Case compares against the ShortName of a unit, so parsing agrees with display;
            ' text with no match asserts and yields Kelvin.
            Select Case ShortName
                Case Temperature.ShortName(Unit.Kelvin) : Return Unit.Kelvin
                Case Temperature.ShortName(Unit.Celsius) : Return Unit.Celsius
                Case Temperature.ShortName(Unit.Rankine) : Return Unit.Rankine
                Case Temperature.ShortName(Unit.Fahrenheit) : Return Unit.Fahrenheit
                Case Else
                    Debug.Assert(False, "Temperature unit can't be determined from Short Name")
                    Return Unit.Kelvin
            End Select
        End Function

        ' These functions do the conversion from user-preferred temperature units into internal units (Kelvin)
        Public Shared Function ToInternal(ByVal Temp As Double, ByVal UserUnits As Temperature.Unit) As Double
            Select Case UserUnits
                Case Temperature.Unit.Kelvin : Return Temp
                ' Example: 25 °C becomes 25 + 273.15 = 298.15 K.
                Case Temperature.Unit.Celsius : Return Temp + 273.15
                ' Example: 32 °F gives (32 + 459.67) / 1.8 = 491.67 / 1.8 = 273.15 K.
                Case Temperature.Unit.Fahrenheit : Return (Temp + 459.67) / 1.8
                ' Rankine shares Kelvin's zero, so only the 1.8 scale applies: 491.67 R becomes
                ' 273.15 K.
                Case Temperature.Unit.Rankine : Return Temp / 1.8
                Case Else
                    Debug.Assert(False, "Temperature UNIT not implemented: " & UserUnits)
                    Return Temp
            End Select
        End Function
        Public Shared Function ToUser(ByVal Temp As Double, ByVal UserUnits As Temperature.Unit) As Double
            ' Reverses ToInternal case by case, taking a Kelvin value to the chosen unit.
            Select Case UserUnits
                Case Temperature.Unit.Kelvin : Return Temp
                Case Temperature.Unit.Celsius : Return Temp - 273.15
                ' Example: 273.15 K gives 273.15 × 1.8 − 459.67 = 491.67 − 459.67 = 32 °F.
                Case Temperature.Unit.Fahrenheit : Return Temp * 1.8 - 459.67
                Case Temperature.Unit.Rankine : Return Temp * 1.8
                Case Else
                    Debug.Assert(False, "Temperature UNIT not implemented: " & UserUnits)
                    Return Temp
            End Select
        End Function
    End Class

    Public NotInheritable Class Pressure
        Public Enum Unit
            Pascal
            Bar
            Atmosphere
        End Enum

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Only Pascal is capitalised among the full names; atmosphere and bar are returned in
        ''' lower case.
        ''' </summary>
        Public Shared ReadOnly Property Name(ByVal Unit As Unit) As String
            Get
                Select Case Unit
                    Case Pressure.Unit.Pascal : Return "Pascal"
                    Case Pressure.Unit.Atmosphere : Return "atmosphere"
                    Case Pressure.Unit.Bar : Return "bar"
                    Case Else
                        Debug.Assert(False, "Pressure UNIT not implemented: " & Unit)
                        Return "Pascal"
                End Select
            End Get
        End Property
        Public Shared ReadOnly Property ShortName(ByVal Unit As Unit) As String
            Get
                Select Case Unit
                    Case Pressure.Unit.Pascal : Return "Pa"
                    Case Pressure.Unit.Atmosphere : Return "atm"
                    Case Pressure.Unit.Bar : Return "bar"
                    Case Else
                        Debug.Assert(False, "Pressure UNIT not implemented: " & Unit)
                        Return "Pa"
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Uses the same matching scheme as the temperature version; unmatched text asserts and
        ''' yields Pascal.
        ''' </summary>
        Public Shared Function FromShortName(ByVal ShortName As String) As Unit
            Select Case ShortName
                Case Pressure.ShortName(Unit.Pascal) : Return Unit.Pascal
                Case Pressure.ShortName(Unit.Bar) : Return Unit.Bar
                Case Pressure.ShortName(Unit.Atmosphere) : Return Unit.Atmosphere
                Case Else : Debug.Assert(False, "Pressure unit can't be determined from Short Name") : Return Unit.Pascal
            End Select
        End Function

        ' These functions do the conversion from user-preferred pressure units into internal units (Pascal)
        Public Shared Function ToInternal(ByVal Pressure As Double, ByVal UserUnits As Pressure.Unit) As Double
            Select Case UserUnits
                Case Unit.Pascal : Return Pressure
                ' One atmosphere is 101325 Pa, so 2 atm becomes 202650 Pa.
                Case Unit.Atmosphere : Return Pressure * 101325
                ' One bar is 100000 Pa, so 1.5 bar becomes 150000 Pa.
                Case Unit.Bar : Return Pressure * 100000
                Case Else
                    Debug.Assert(False, "Pressure UNIT not implemented: " & UserUnits)
                    Return Pressure
            End Select
        End Function
        Public Shared Function ToUser(ByVal Pressure As Double, ByVal UserUnits As Pressure.Unit) As Double
            Select Case UserUnits
                Case Unit.Pascal : Return Pressure
                ' Divides by the factors that ToInternal multiplies by, so 101325 Pa becomes 1 atm
                ' here, or 1.01325 bar below.
                Case Unit.Atmosphere : Return Pressure / 101325
                Case Unit.Bar : Return Pressure / 100000
                Case Else
                    Debug.Assert(False, "Pressure UNIT not implemented: " & UserUnits)
                    Return Pressure
            End Select
        End Function
    End Class

End Class
