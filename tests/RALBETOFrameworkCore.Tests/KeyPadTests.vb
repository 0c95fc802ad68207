Imports System.Windows.Forms
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports Xunit

Public Class KeyPadTests

    ' The keypad shows the input's value selected, so keys 4 and 5 replace a shown 50 with 45.
    <Fact>
    Public Sub KeysTypedOverTheShownValueReplaceIt()
        Dim host As New Form()
        Dim input As New ucSTDNumericInput With {.Text = "50"}
        host.Controls.Add(input)
        host.Show()
        Dim keys As New Timer With {.Interval = 500}
        AddHandler keys.Tick, Sub()
                                  keys.Stop()
                                  Dim pad = Application.OpenForms.OfType(Of KeyPadForm).Single.Controls.OfType(Of KeyPad).Single
                                  For Each key In {"btn4", "btn5", "btYes"}
                                      CType(pad.Controls.Find(key, True).Single, Button).PerformClick()
                                  Next
                              End Sub
        keys.Start()
        KeyPadForm.ShowKeypad(input)
        host.Close()
        Assert.Equal("45", input.Text)
    End Sub

    ' A password is committed as typed: keys 0, 1, 2 and 3 give "0123", leading zero and all.
    <Fact>
    Public Sub APasswordKeepsItsLeadingZeros()
        Dim host As New Form()
        Dim input As New ucSTDNumericInput With {.iUnits = CoreEnum.StdUnitsEnum.Password}
        host.Controls.Add(input)
        host.Show()
        Dim keys As New Timer With {.Interval = 500}
        AddHandler keys.Tick, Sub()
                                  keys.Stop()
                                  Dim pad = Application.OpenForms.OfType(Of KeyPadForm).Single.Controls.OfType(Of KeyPad).Single
                                  For Each key In {"btn0", "btn1", "btn2", "btn3", "btYes"}
                                      CType(pad.Controls.Find(key, True).Single, Button).PerformClick()
                                  Next
                              End Sub
        keys.Start()
        KeyPadForm.ShowKeypad(input)
        host.Close()
        Assert.Equal("0123", input.Text)
    End Sub
End Class
