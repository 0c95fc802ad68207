<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CardRow
    Inherits System.Windows.Forms.UserControl

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Обязательно для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Me.MainLayoutPanel = New RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel(Me.components)
      Me.RowTopDivider5 = New System.Windows.Forms.Panel()
      Me.RowTopDivider4 = New System.Windows.Forms.Panel()
      Me.RowTopDivider3 = New System.Windows.Forms.Panel()
      Me.RowTopDivider2 = New System.Windows.Forms.Panel()
      Me.RowTopDivider1 = New System.Windows.Forms.Panel()
      Me.RowLineDivider5 = New System.Windows.Forms.Panel()
      Me.RowLineDivider4 = New System.Windows.Forms.Panel()
      Me.RowLineDivider3 = New System.Windows.Forms.Panel()
      Me.RowLineDivider2 = New System.Windows.Forms.Panel()
      Me.Counts = New System.Windows.Forms.Label()
      Me.Voltage = New System.Windows.Forms.Label()
      Me.SignalNumber = New System.Windows.Forms.Label()
      Me.CardInputNumber = New System.Windows.Forms.Label()
      Me.CardName = New System.Windows.Forms.Label()
      Me.RowLineDivider1 = New System.Windows.Forms.Panel()
      Me.MainLayoutPanel.SuspendLayout()
      Me.SuspendLayout()
      '
      'MainLayoutPanel
      '
      Me.MainLayoutPanel.ColumnCount = 5
      Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
      Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
      Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
      Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
      Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
      Me.MainLayoutPanel.Controls.Add(Me.RowTopDivider5, 4, 0)
      Me.MainLayoutPanel.Controls.Add(Me.RowTopDivider4, 3, 0)
      Me.MainLayoutPanel.Controls.Add(Me.RowTopDivider3, 2, 0)
      Me.MainLayoutPanel.Controls.Add(Me.RowTopDivider2, 1, 0)
      Me.MainLayoutPanel.Controls.Add(Me.RowTopDivider1, 0, 0)
      Me.MainLayoutPanel.Controls.Add(Me.RowLineDivider5, 4, 2)
      Me.MainLayoutPanel.Controls.Add(Me.RowLineDivider4, 3, 2)
      Me.MainLayoutPanel.Controls.Add(Me.RowLineDivider3, 2, 2)
      Me.MainLayoutPanel.Controls.Add(Me.RowLineDivider2, 1, 2)
      Me.MainLayoutPanel.Controls.Add(Me.Counts, 4, 1)
      Me.MainLayoutPanel.Controls.Add(Me.Voltage, 3, 1)
      Me.MainLayoutPanel.Controls.Add(Me.SignalNumber, 2, 1)
      Me.MainLayoutPanel.Controls.Add(Me.CardInputNumber, 1, 1)
      Me.MainLayoutPanel.Controls.Add(Me.CardName, 0, 1)
      Me.MainLayoutPanel.Controls.Add(Me.RowLineDivider1, 0, 2)
      Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
      Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
      Me.MainLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
      Me.MainLayoutPanel.Name = "MainLayoutPanel"
      Me.MainLayoutPanel.RowCount = 3
      Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 4.0!))
      Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
      Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 4.0!))
      Me.MainLayoutPanel.Size = New System.Drawing.Size(1149, 131)
      Me.MainLayoutPanel.TabIndex = 0
      '
      'RowTopDivider5
      '
      Me.RowTopDivider5.BackColor = System.Drawing.Color.Silver
      Me.RowTopDivider5.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowTopDivider5.Location = New System.Drawing.Point(916, 0)
      Me.RowTopDivider5.Margin = New System.Windows.Forms.Padding(0)
      Me.RowTopDivider5.Name = "RowTopDivider5"
      Me.RowTopDivider5.Size = New System.Drawing.Size(233, 4)
      Me.RowTopDivider5.TabIndex = 14
      Me.RowTopDivider5.Visible = False
      '
      'RowTopDivider4
      '
      Me.RowTopDivider4.BackColor = System.Drawing.Color.Silver
      Me.RowTopDivider4.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowTopDivider4.Location = New System.Drawing.Point(687, 0)
      Me.RowTopDivider4.Margin = New System.Windows.Forms.Padding(0)
      Me.RowTopDivider4.Name = "RowTopDivider4"
      Me.RowTopDivider4.Size = New System.Drawing.Size(229, 4)
      Me.RowTopDivider4.TabIndex = 13
      Me.RowTopDivider4.Visible = False
      '
      'RowTopDivider3
      '
      Me.RowTopDivider3.BackColor = System.Drawing.Color.Silver
      Me.RowTopDivider3.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowTopDivider3.Location = New System.Drawing.Point(458, 0)
      Me.RowTopDivider3.Margin = New System.Windows.Forms.Padding(0)
      Me.RowTopDivider3.Name = "RowTopDivider3"
      Me.RowTopDivider3.Size = New System.Drawing.Size(229, 4)
      Me.RowTopDivider3.TabIndex = 12
      Me.RowTopDivider3.Visible = False
      '
      'RowTopDivider2
      '
      Me.RowTopDivider2.BackColor = System.Drawing.Color.Silver
      Me.RowTopDivider2.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowTopDivider2.Location = New System.Drawing.Point(229, 0)
      Me.RowTopDivider2.Margin = New System.Windows.Forms.Padding(0)
      Me.RowTopDivider2.Name = "RowTopDivider2"
      Me.RowTopDivider2.Size = New System.Drawing.Size(229, 4)
      Me.RowTopDivider2.TabIndex = 11
      Me.RowTopDivider2.Visible = False
      '
      'RowTopDivider1
      '
      Me.RowTopDivider1.BackColor = System.Drawing.Color.Silver
      Me.RowTopDivider1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowTopDivider1.Location = New System.Drawing.Point(0, 0)
      Me.RowTopDivider1.Margin = New System.Windows.Forms.Padding(0)
      Me.RowTopDivider1.Name = "RowTopDivider1"
      Me.RowTopDivider1.Size = New System.Drawing.Size(229, 4)
      Me.RowTopDivider1.TabIndex = 10
      Me.RowTopDivider1.Visible = False
      '
      'RowLineDivider5
      '
      Me.RowLineDivider5.BackColor = System.Drawing.Color.Silver
      Me.RowLineDivider5.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowLineDivider5.Location = New System.Drawing.Point(916, 127)
      Me.RowLineDivider5.Margin = New System.Windows.Forms.Padding(0)
      Me.RowLineDivider5.Name = "RowLineDivider5"
      Me.RowLineDivider5.Size = New System.Drawing.Size(233, 4)
      Me.RowLineDivider5.TabIndex = 9
      Me.RowLineDivider5.Visible = False
      '
      'RowLineDivider4
      '
      Me.RowLineDivider4.BackColor = System.Drawing.Color.Silver
      Me.RowLineDivider4.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowLineDivider4.Location = New System.Drawing.Point(687, 127)
      Me.RowLineDivider4.Margin = New System.Windows.Forms.Padding(0)
      Me.RowLineDivider4.Name = "RowLineDivider4"
      Me.RowLineDivider4.Size = New System.Drawing.Size(229, 4)
      Me.RowLineDivider4.TabIndex = 8
      Me.RowLineDivider4.Visible = False
      '
      'RowLineDivider3
      '
      Me.RowLineDivider3.BackColor = System.Drawing.Color.Silver
      Me.RowLineDivider3.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowLineDivider3.Location = New System.Drawing.Point(458, 127)
      Me.RowLineDivider3.Margin = New System.Windows.Forms.Padding(0)
      Me.RowLineDivider3.Name = "RowLineDivider3"
      Me.RowLineDivider3.Size = New System.Drawing.Size(229, 4)
      Me.RowLineDivider3.TabIndex = 7
      Me.RowLineDivider3.Visible = False
      '
      'RowLineDivider2
      '
      Me.RowLineDivider2.BackColor = System.Drawing.Color.Silver
      Me.RowLineDivider2.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowLineDivider2.Location = New System.Drawing.Point(229, 127)
      Me.RowLineDivider2.Margin = New System.Windows.Forms.Padding(0)
      Me.RowLineDivider2.Name = "RowLineDivider2"
      Me.RowLineDivider2.Size = New System.Drawing.Size(229, 4)
      Me.RowLineDivider2.TabIndex = 6
      Me.RowLineDivider2.Visible = False
      '
      'Counts
      '
      Me.Counts.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Counts.Location = New System.Drawing.Point(916, 4)
      Me.Counts.Margin = New System.Windows.Forms.Padding(0)
      Me.Counts.Name = "Counts"
      Me.Counts.Size = New System.Drawing.Size(233, 123)
      Me.Counts.TabIndex = 4
      Me.Counts.Text = "Counts"
      Me.Counts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'Voltage
      '
      Me.Voltage.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Voltage.Location = New System.Drawing.Point(687, 4)
      Me.Voltage.Margin = New System.Windows.Forms.Padding(0)
      Me.Voltage.Name = "Voltage"
      Me.Voltage.Size = New System.Drawing.Size(229, 123)
      Me.Voltage.TabIndex = 3
      Me.Voltage.Text = "Voltage"
      Me.Voltage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'SignalNumber
      '
      Me.SignalNumber.Dock = System.Windows.Forms.DockStyle.Fill
      Me.SignalNumber.Location = New System.Drawing.Point(458, 4)
      Me.SignalNumber.Margin = New System.Windows.Forms.Padding(0)
      Me.SignalNumber.Name = "SignalNumber"
      Me.SignalNumber.Size = New System.Drawing.Size(229, 123)
      Me.SignalNumber.TabIndex = 2
      Me.SignalNumber.Text = "Signal Number"
      Me.SignalNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'CardInputNumber
      '
      Me.CardInputNumber.Dock = System.Windows.Forms.DockStyle.Fill
      Me.CardInputNumber.Location = New System.Drawing.Point(229, 4)
      Me.CardInputNumber.Margin = New System.Windows.Forms.Padding(0)
      Me.CardInputNumber.Name = "CardInputNumber"
      Me.CardInputNumber.Size = New System.Drawing.Size(229, 123)
      Me.CardInputNumber.TabIndex = 1
      Me.CardInputNumber.Text = "Card Input #"
      Me.CardInputNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'CardName
      '
      Me.CardName.Dock = System.Windows.Forms.DockStyle.Fill
      Me.CardName.Location = New System.Drawing.Point(0, 4)
      Me.CardName.Margin = New System.Windows.Forms.Padding(0)
      Me.CardName.Name = "CardName"
      Me.CardName.Size = New System.Drawing.Size(229, 123)
      Me.CardName.TabIndex = 0
      Me.CardName.Text = "Card"
      Me.CardName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      Me.CardName.Visible = False
      '
      'RowLineDivider1
      '
      Me.RowLineDivider1.BackColor = System.Drawing.Color.Silver
      Me.RowLineDivider1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RowLineDivider1.Location = New System.Drawing.Point(0, 127)
      Me.RowLineDivider1.Margin = New System.Windows.Forms.Padding(0)
      Me.RowLineDivider1.Name = "RowLineDivider1"
      Me.RowLineDivider1.Size = New System.Drawing.Size(229, 4)
      Me.RowLineDivider1.TabIndex = 5
      Me.RowLineDivider1.Visible = False
      '
      'CardRow
      '
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      Me.Controls.Add(Me.MainLayoutPanel)
      Me.Font = New System.Drawing.Font("Source Sans Pro", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Margin = New System.Windows.Forms.Padding(0)
      Me.Name = "CardRow"
      Me.Size = New System.Drawing.Size(1149, 131)
      Me.MainLayoutPanel.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub

    Friend WithEvents MainLayoutPanel As RALBETO.Framework.Core.DoubleBufferedTableLayoutPanel
    Friend WithEvents CardName As System.Windows.Forms.Label
    Friend WithEvents Counts As Label
    Friend WithEvents Voltage As Label
    Friend WithEvents SignalNumber As Label
    Friend WithEvents CardInputNumber As Label
    Friend WithEvents RowLineDivider5 As Panel
    Friend WithEvents RowLineDivider4 As Panel
    Friend WithEvents RowLineDivider3 As Panel
    Friend WithEvents RowLineDivider2 As Panel
    Friend WithEvents RowLineDivider1 As Panel
    Friend WithEvents RowTopDivider5 As Panel
    Friend WithEvents RowTopDivider4 As Panel
    Friend WithEvents RowTopDivider3 As Panel
    Friend WithEvents RowTopDivider2 As Panel
    Friend WithEvents RowTopDivider1 As Panel
End Class
