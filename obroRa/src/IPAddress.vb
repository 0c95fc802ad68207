Imports RALBETO.Framework.Core.UI

''' <summary>
''' Binds four numeric input controls to the octets of a dotted address string, and checks each
''' octet against the 0 to 255 range.
''' </summary>
Public Class IPAddress
  Public Const MinIpAddress As Integer = 0
  Public Const MaxIpAddress As Integer = 255

  Private ReadOnly _addresses As IEnumerable(Of ucSTDNumericInput)

  Public Function validateIP() As Boolean
    For Each controlIp In _addresses
      ' CInt throws on non-numeric text instead of returning False; "300" returns False because
      ' 300 is above 255.
      Select Case CInt(controlIp.sValue)
        Case Is < MinIpAddress
          Return False
        Case Is > MaxIpAddress
          Return False
      End Select
    Next
    Return True
  End Function

  Public Overrides Function ToString() As String
    Return String.Join(".", _addresses.Select(Function(a) a.sValue))
  End Function

  Public Sub New(ByVal IpAddress As String, ByVal std1 As ucSTDNumericInput,
                 ByVal std2 As ucSTDNumericInput, ByVal std3 As ucSTDNumericInput, ByVal std4 As ucSTDNumericInput)
    Me.New(IpAddress, {std1, std2, std3, std4})
  End Sub

  Public Sub New(ByVal IpAddress As String, ByVal controls As IEnumerable(Of ucSTDNumericInput))
    ' Exactly four inputs are required because the loop below indexes 0 to 3.
    If controls.Count <> 4 Then Throw New ArgumentException("Must have four controls")
    _addresses = controls
    ' "10.0.0" splits into three parts and so takes the default below.
    Dim ip As String() = Split(IpAddress, ".")

    ' Text that does not split into four parts, including an empty string, falls back to this
    ' default address.
    If ip.Length <> 4 Then
      ip = New String() {"172", "16", "61", "141"}
    End If

    For i As Integer = 0 To 3
      ' Parts are only trimmed here, not range-checked, so " 10" becomes "10" and "999" is kept
      ' until validateIP.
      _addresses(i).sValue = ip(i).Trim
      _addresses(i).Prompt = I18N_EnterIpAddress
      _addresses(i).AllowNegative = False
      _addresses(i).DecimalPlaces = 0
      _addresses(i).Tag = IPAddressLim
    Next
  End Sub
End Class
