<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSetZoneTypeAssignmentsHelper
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

    Friend WithEvents btnExit As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents Three As System.Windows.Forms.Label
    Friend WithEvents Two As System.Windows.Forms.Label
    Friend WithEvents One As System.Windows.Forms.Label
    Friend WithEvents btnApply As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents SelectDefect As System.Windows.Forms.Label
    Friend WithEvents TouchPinsLabel As System.Windows.Forms.Label
    Friend WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Friend WithEvents btnSelectAllPins As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents ApplyEnabled As System.Windows.Forms.Label
    Friend WithEvents opt1 As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents opt2 As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents opDF As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents btnViewMap_Table As RALBETO.Framework.Core.UI.ActionButton
    Friend WithEvents ScrollHider As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTableView As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents opThermal As RALBETO.Framework.Core.UI.OptionButton
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
End Class
