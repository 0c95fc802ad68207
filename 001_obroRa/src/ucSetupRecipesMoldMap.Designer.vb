<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Class ucSetupRecipesMoldMap
    Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "


    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents ucMoldMap As RALBETO.Framework.Core.UI.MoldMap
    Private WithEvents ucPinTable As RALBETO.Framework.Core.UI.ScrollableTable
    Private WithEvents btRevert As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btEditDescription As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btSave As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btResetPins As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btImport As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btTakePicture As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btExit As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btChangePinCount As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btPinType As RALBETO.Framework.Core.UI.ActionButton
    Private WithEvents btInjOrder As RALBETO.Framework.Core.UI.ActionButton

#End Region
End Class
