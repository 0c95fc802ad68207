Imports System.Windows.Forms
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports Xunit

Public Class KeyPadTests

    ' Shows the keypad for the input on a form and clicks the keys once it is open.
    Private Shared Sub TypeOnKeypad(input As ucSTDNumericInput, ParamArray keyNames As String())
        Dim host As New Form()
        host.Controls.Add(input)
        host.Show()
        Dim keys As New Timer With {.Interval = 500}
        AddHandler keys.Tick, Sub()
                                  keys.Stop()
                                  Dim pad = Application.OpenForms.OfType(Of KeyPadForm).Single.Controls.OfType(Of KeyPad).Single
                                  For Each key In keyNames
                                      CType(pad.Controls.Find(key, True).Single, Button).PerformClick()
                                  Next
                              End Sub
        keys.Start()
        KeyPadForm.ShowKeypad(input)
        host.Close()
    End Sub

    ' The keypad shows the input's value selected, so keys 4 and 5 replace a shown 50 with 45.
    <Fact>
    Public Sub KeysTypedOverTheShownValueReplaceIt()
        Dim input As New ucSTDNumericInput With {.Text = "50"}
        TypeOnKeypad(input, "btn4", "btn5", "btYes")
        Assert.Equal("45", input.Text)
    End Sub

    ' A password is committed as typed: keys 0, 1, 2 and 3 give "0123", leading zero and all.
    <Fact>
    Public Sub APasswordKeepsItsLeadingZeros()
        Dim input As New ucSTDNumericInput With {.iUnits = CoreEnum.StdUnitsEnum.Password}
        TypeOnKeypad(input, "btn0", "btn1", "btn2", "btn3", "btYes")
        Assert.Equal("0123", input.Text)
    End Sub
End Class
