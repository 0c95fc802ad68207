<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucPmPinCopy
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Private WithEvents TableLayoutPanel3 As TableLayoutPanel
    Private WithEvents Step2DescriptionLabel As Label
    Private WithEvents Step2Label As Label
    Private WithEvents TableLayoutPanel2 As TableLayoutPanel
    Private WithEvents Step1DescriptionLabel As Label
    Private WithEvents Step1Label As Label
    Private WithEvents MoldMap1 As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents SelectAllPinsButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents Step3Label As Label
    Private WithEvents Step3DescriptionLabel As Label
    Private WithEvents ApplyButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents CancelButton As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents TableLayoutPanel4 As TableLayoutPanel
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents CurrentMonitorCheckbox As RALBETO.Framework.Core.UI.OptionButton
    Private WithEvents AllMonitorsCheckBox As RALBETO.Framework.Core.UI.OptionButton
End Class
