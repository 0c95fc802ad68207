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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ucMoldMap = New RALBETO.Framework.Core.UI.MoldMap()
        Me.ucPinTable = New RALBETO.Framework.Core.UI.ScrollableTable()
        Me.btEditDescription = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btImport = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btTakePicture = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btResetPins = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btChangePinCount = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btPinType = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btInjOrder = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btRevert = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btSave = New RALBETO.Framework.Core.UI.ActionButton()
        Me.btExit = New RALBETO.Framework.Core.UI.ActionButton()
        Me.SuspendLayout()
        '
        'ucMoldMap
        '
        Me.ucMoldMap.AllowDrop = True
        Me.ucMoldMap.Draggable = True
        Me.ucMoldMap.Location = New System.Drawing.Point(0, 0)
        Me.ucMoldMap.Size = New System.Drawing.Size(1100, 800)
        Me.ucMoldMap.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ucMoldMap.Name = "ucMoldMap"
        Me.ucMoldMap.TabIndex = 0
        '
        'ucPinTable
        '
        Me.ucPinTable.Location = New System.Drawing.Point(1110, 0)
        Me.ucPinTable.Size = New System.Drawing.Size(790, 440)
        Me.ucPinTable.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ucPinTable.Name = "ucPinTable"
        Me.ucPinTable.TabIndex = 1
        '
        'btEditDescription
        '
        Me.btEditDescription.Location = New System.Drawing.Point(1110, 460)
        Me.btEditDescription.Size = New System.Drawing.Size(390, 60)
        Me.btEditDescription.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btEditDescription.Name = "btEditDescription"
        Me.btEditDescription.TabIndex = 2
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(1510, 460)
        Me.btImport.Size = New System.Drawing.Size(390, 60)
        Me.btImport.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btImport.Name = "btImport"
        Me.btImport.TabIndex = 3
        '
        'btTakePicture
        '
        Me.btTakePicture.Location = New System.Drawing.Point(1110, 528)
        Me.btTakePicture.Size = New System.Drawing.Size(390, 60)
        Me.btTakePicture.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btTakePicture.Name = "btTakePicture"
        Me.btTakePicture.TabIndex = 4
        '
        'btResetPins
        '
        Me.btResetPins.Location = New System.Drawing.Point(1510, 528)
        Me.btResetPins.Size = New System.Drawing.Size(390, 60)
        Me.btResetPins.Visible = False
        Me.btResetPins.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btResetPins.Name = "btResetPins"
        Me.btResetPins.TabIndex = 5
        '
        'btChangePinCount
        '
        Me.btChangePinCount.Location = New System.Drawing.Point(1110, 596)
        Me.btChangePinCount.Size = New System.Drawing.Size(390, 60)
        Me.btChangePinCount.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btChangePinCount.Name = "btChangePinCount"
        Me.btChangePinCount.TabIndex = 6
        '
        'btPinType
        '
        Me.btPinType.Location = New System.Drawing.Point(1510, 596)
        Me.btPinType.Size = New System.Drawing.Size(390, 60)
        Me.btPinType.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btPinType.Name = "btPinType"
        Me.btPinType.TabIndex = 7
        '
        'btInjOrder
        '
        Me.btInjOrder.Location = New System.Drawing.Point(1110, 664)
        Me.btInjOrder.Size = New System.Drawing.Size(390, 60)
        Me.btInjOrder.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btInjOrder.Name = "btInjOrder"
        Me.btInjOrder.TabIndex = 8
        '
        'btRevert
        '
        Me.btRevert.Location = New System.Drawing.Point(1510, 664)
        Me.btRevert.Size = New System.Drawing.Size(390, 60)
        Me.btRevert.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btRevert.Name = "btRevert"
        Me.btRevert.TabIndex = 9
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(1110, 732)
        Me.btSave.Size = New System.Drawing.Size(390, 60)
        Me.btSave.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btSave.Name = "btSave"
        Me.btSave.TabIndex = 10
        '
        'btExit
        '
        Me.btExit.Location = New System.Drawing.Point(1510, 732)
        Me.btExit.Size = New System.Drawing.Size(390, 60)
        Me.btExit.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btExit.Name = "btExit"
        Me.btExit.TabIndex = 11
        Me.Controls.Add(Me.ucMoldMap)
        Me.Controls.Add(Me.ucPinTable)
        Me.Controls.Add(Me.btEditDescription)
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.btTakePicture)
        Me.Controls.Add(Me.btResetPins)
        Me.Controls.Add(Me.btChangePinCount)
        Me.Controls.Add(Me.btPinType)
        Me.Controls.Add(Me.btInjOrder)
        Me.Controls.Add(Me.btRevert)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btExit)
        '
        'ucSetupRecipesMoldMap
        '
        Me.Name = "ucSetupRecipesMoldMap"
        Me.Size = New System.Drawing.Size(1900, 800)
        Dim ColumnDefinition1 As New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        Dim ColumnDefinition2 As New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition()
        ColumnDefinition1.backColor = System.Drawing.Color.White
        ColumnDefinition1.HeaderValue = "Zone"
        ColumnDefinition1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ColumnDefinition1.Width = 150
        ColumnDefinition2.backColor = System.Drawing.Color.White
        ColumnDefinition2.HeaderValue = "Description"
        ColumnDefinition2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ColumnDefinition2.Width = 620
        Me.ucPinTable.ColumnDefinitions = New RALBETO.Framework.Core.UI.ScrollableTable.ColumnDefinition() {ColumnDefinition1, ColumnDefinition2}
        Me.ResumeLayout(False)
    End Sub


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
