<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMoldEditor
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

    Private WithEvents btMoldMap As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents btEnableDisable As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btClearAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents btClosedControl As RALBETO.Framework.Core.UI.ActionButton
End Class
