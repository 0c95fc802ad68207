Imports System.ComponentModel
Imports RALBETO.Framework.Core.UI
''' <summary>
''' Placeholder page: its designer fills it with one stretched picture.
''' </summary>
Public Class ucSetupSettingsUsersManage
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Me.DesignMode Then

        Else

        End If

    End Sub
End Class
