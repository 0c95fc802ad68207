' Turns a standard unit into its short display label. The pressure label comes from the caller's
' function, so it can follow the current unit setting. Any value with no case returns an empty
' string.
Namespace CoreEnum
Public Module UnitsExt

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToShortString(ByVal unit_enum As StdUnitsEnum, ByVal pressureUnit As Func(Of String)) As String
        'see style standards section 14.3
        Select Case unit_enum
            Case StdUnitsEnum.Distance : Return "mm"
            Case StdUnitsEnum.Secs : Return "secs"
            ' The label holds a line break, so it shows on two lines: "mm/" and then "sec".
            Case StdUnitsEnum.Speed : Return "mm/" & Environment.NewLine & "sec"

            ' The delegate is called only here. A null pressureUnit is harmless for other units
            ' but throws a NullReferenceException for Pressure.
            Case StdUnitsEnum.Pressure : Return pressureUnit.Invoke()
            Case StdUnitsEnum.Temperature : Return "C"
            Case StdUnitsEnum.Percent : Return "%" 'as of 14.3.5, 2

            Case StdUnitsEnum.Msecs : Return "ms" ' 14.3.12
            Case StdUnitsEnum.Current : Return "A" ' 14.3.15
            Case Else
                Return String.Empty
        End Select
    End Function

End Module
End Namespace
