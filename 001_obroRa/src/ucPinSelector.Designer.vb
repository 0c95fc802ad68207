<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPinSelector
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents btnSelectAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btnOK As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents btnCancel As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
