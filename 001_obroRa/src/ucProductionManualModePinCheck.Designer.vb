<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProductionManualModePinCheck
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

    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents btSelectAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btClearAll As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btTogglePinPositions As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Private WithEvents btOpen As System.Windows.Forms.Button
    Private WithEvents btClose As System.Windows.Forms.Button
    Private WithEvents btFullFlow As System.Windows.Forms.Button
    Private WithEvents btPurgeNozzle As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btPurgeBarrel As RALBETO.Framework.Core.UI.ActionButton
End Class
