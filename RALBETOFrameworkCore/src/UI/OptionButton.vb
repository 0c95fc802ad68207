' Shows a radio button as a flat, transparent button whose image marks the choice, and
' OnCheckedChanged swaps that image whenever Checked changes. Both images are loaded lazily from
' resources into shared fields, so all instances reuse the same two objects. IsSelected only reads
' and writes Checked, so the base radio button still handles grouping with its siblings.
Namespace UI
<System.ComponentModel.ToolboxItem(True)>
Public Class OptionButton
    Inherits RadioButton

    ''' <summary>
    ''' Hidden from the designer so form code does not store an image that OnCheckedChanged replaces
    ''' on the next state change.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <System.ComponentModel.Browsable(False)>
    Public Overloads Property Image As Drawing.Image
        Get
            Return MyBase.Image
        End Get
        Set(value As Drawing.Image)
            MyBase.Image = value
        End Set
    End Property

    Private Shared Property _optionNotSelected As Drawing.Image = Nothing
    Public Shared ReadOnly Property OptionNotSelected As Drawing.Image
        Get
            If _optionNotSelected Is Nothing Then
                _optionNotSelected = My.Resources.OptionNotSelected
            End If
            Return _optionNotSelected
        End Get
    End Property

    Private Shared Property _optionSelected As Drawing.Image = Nothing
    Public Shared ReadOnly Property OptionSelected As Drawing.Image
        Get
            If _optionSelected Is Nothing Then
                _optionSelected = My.Resources.BlueOptionSelected
            End If
            Return _optionSelected
        End Get
    End Property

    Private _isSelected As Boolean = False
    Public Property IsSelected As Boolean
        Get
            Return Checked
        End Get
        Set(value As Boolean)
            Checked = value
        End Set
    End Property

    Public Sub New()
        Appearance = Windows.Forms.Appearance.Button
        BackColor = Drawing.Color.Transparent
        FlatAppearance.BorderSize = 0
        ' Transparent checked, pressed and hover colours stop the flat style from tinting the
        ' button, which leaves the image as the only sign of its state.
        FlatAppearance.CheckedBackColor = Drawing.Color.Transparent
        FlatAppearance.MouseDownBackColor = Drawing.Color.Transparent
        FlatAppearance.MouseOverBackColor = Drawing.Color.Transparent
        FlatStyle = Windows.Forms.FlatStyle.Flat
        Font = New Drawing.Font("Source Sans Pro", 14.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Image = OptionNotSelected
        ImageAlign = Drawing.ContentAlignment.MiddleLeft
        Size = New Drawing.Size(300, 80)
        TextImageRelation = Windows.Forms.TextImageRelation.ImageBeforeText
        AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        MyBase.OnCheckedChanged(e)
        ' For example, when Checked goes from False to True the button shows OptionSelected, and
        ' the reverse shows OptionNotSelected.
        Image = If(Checked, OptionSelected, OptionNotSelected)
    End Sub

    Public Shadows Property AutoSizeMode As Windows.Forms.AutoSizeMode


End Class
End Namespace
