' Turns a flat button into a check box. Each click flips IsSelected, whose setter swaps the
' displayed image, copies the state into Tag and raises CheckedChanged. Checked is a second name
' for IsSelected, and the two images are loaded once from resources and shared by every instance.
Namespace UI
<System.ComponentModel.ToolboxItem(True)>
Public Class CheckBox
    Inherits Button

    Public Event CheckedChanged As EventHandler

    ''' <summary>
    ''' Hidden from the designer so form code does not store an image that the selection state sets.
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

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <System.ComponentModel.Browsable(False)>
    Public Overloads Property Checked As Boolean
        Get
            Return IsSelected
        End Get
        Set(value As Boolean)
            IsSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Overridable so a subclass can supply different images. The base versions cache the resource
    ''' in a shared field on first use.
    ''' </summary>
    Protected Overridable Function GetCheckedImage() As System.Drawing.Image
        If _checkedImage Is Nothing Then
            _checkedImage = My.Resources.BlueCheckSelected
        End If
        Return _checkedImage
    End Function

    Protected Overridable Function GetUncheckedImage() As System.Drawing.Image
        If _checkNotSelected Is Nothing Then
            _checkNotSelected = My.Resources.CheckNotSelected
        End If
        Return _checkNotSelected
    End Function

    Private Shared _checkedImage As System.Drawing.Image = Nothing
    Private Shared _checkNotSelected As System.Drawing.Image = Nothing

    Private _isSelected As Boolean = False
    <System.ComponentModel.DefaultValue(False)>
    Public Property IsSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(value As Boolean)

            ' Returning on an unchanged value means CheckedChanged fires only on a real change,
            ' and assigning the current state does nothing.
            If _isSelected = value Then
                Return
            End If

            _isSelected = value

            ' Tag holds 1 when checked and 0 when not, as a boxed Integer from IIf.
            Me.Tag = IIf(value, 1, 0)
            If value Then
                Me.Image = GetCheckedImage()
            Else
                Me.Image = GetUncheckedImage()
            End If

            RaiseEvent CheckedChanged(Me, New EventArgs())

        End Set
    End Property

    ''' <summary>
    ''' The state flips before the base raises Click, so CheckedChanged fires first and Click
    ''' handlers already see the new value.
    ''' </summary>
    Protected Overrides Sub OnClick(e As System.EventArgs)
        IsSelected = Not IsSelected
        MyBase.OnClick(e)
    End Sub

    Public Sub New()
        Me.AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlatAppearance.BorderSize = 0
        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        Me.Font = New Drawing.Font("Source Sans Pro", 14.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Image = GetUncheckedImage()
        Me.ImageAlign = Drawing.ContentAlignment.MiddleLeft
        Me.IsSelected = False
        Me.Size = New Drawing.Size(81, 81)
        Me.TextAlign = Drawing.ContentAlignment.MiddleLeft
        Me.TextImageRelation = Windows.Forms.TextImageRelation.ImageBeforeText
        Me.UseVisualStyleBackColor = False
    End Sub

End Class
End Namespace
