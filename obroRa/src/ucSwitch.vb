' Builds a two-choice switch from a slider between two captions. Checked has no field of its own
' and lives in the slider's IsLeft, with the left caption meaning True. Type picks the caption
' pair: three pairs come from LanguageI18N, and Custom uses CustomLeftText and CustomRightText.
' Each caption change re-measures both captions and resizes the side columns. PropertyChanged is
' raised only when a setter actually changes a value.
Imports System.ComponentModel
Imports RALBETO.Framework.Core

Public Class ucSwitch
    Implements INotifyPropertyChanged

    Public Enum SwitchType
        OnOff = 1
        YesNo = 2
        VelocityTime = 3
        Custom = 4
    End Enum

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    <DefaultValue(SwitchType.YesNo)>
    Public Property Type() As SwitchType
        Get
            Return _switchType
        End Get
        Set(ByVal value As SwitchType)
            If _switchType <> value Then
                _switchType = value
                _I18NUpdate()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Type"))
            End If
        End Set
    End Property
    Private _switchType As SwitchType = SwitchType.YesNo


    <DefaultValue(False)>
    Public Property Checked() As Boolean
        Get
            ' Clicks on the slider or on a caption change IsLeft directly, not through this
            ' setter, so PropertyChanged("Checked") fires only when code assigns Checked.
            Return UcSlider1.IsLeft
        End Get
        Set(ByVal value As Boolean)
            If value <> UcSlider1.IsLeft Then
                UcSlider1.IsLeft = value
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Checked"))
            End If
        End Set
    End Property

    <DefaultValue("Left Text")>
    Public Property CustomLeftText() As String
        Get
            Return _customLeftText
        End Get
        Set(ByVal value As String)
            If value <> _customLeftText Then
                ' The labels are rebuilt at once, but custom texts only show when Type is Custom;
                ' for the other types _I18NUpdate writes the localized pair again.
                _customLeftText = value
                _I18NUpdate()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("CustomLeftText"))
            End If
        End Set
    End Property
    Private _customLeftText As String = "Left Text"

    <DefaultValue("Right Text")>
    Public Property CustomRightText() As String
        Get
            Return _customRightText
        End Get
        Set(ByVal value As String)
            If value <> _customRightText Then
                _customRightText = value
                _I18NUpdate()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("CustomRightText"))
            End If
        End Set
    End Property
    Private _customRightText As String = "Right Text"

    Public Sub New()
        InitializeComponent()


        ' In the designer no language handler is attached and the labels keep their designer
        ' captions. The handler is removed in Dispose.
        If LicenseManager.CurrentContext.UsageMode = LicenseUsageMode.Runtime Then
            AddHandler Language.LanguageChanged, AddressOf _I18NUpdate
            _I18NUpdate()
        End If
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)

        ' The labels get the control's font and sizing is redone by hand, because a font change
        ' leaves the label text alone and so fires no TextChanged.
        onLabel.Font = Me.Font
        offLabel.Font = Me.Font
        OnLabelChanged(Me, e)
    End Sub

    Private Sub _I18NUpdate()
        Select Case _switchType
            Case SwitchType.OnOff
                onLabel.Text = LanguageI18N.I18N_On
                offLabel.Text = LanguageI18N.I18N_Off
            Case SwitchType.YesNo
                onLabel.Text = LanguageI18N.I18N_Yes
                offLabel.Text = LanguageI18N.I18N_No
            Case SwitchType.VelocityTime
                onLabel.Text = LanguageI18N.I18N_Velocity
                offLabel.Text = LanguageI18N.I18N_time
            Case SwitchType.Custom
                onLabel.Text = CustomLeftText
                offLabel.Text = CustomRightText
            ' Reached for any value outside the four named members, such as a number cast to
            ' SwitchType; the Type setter has already stored that value before this throw.
            Case Else
                Throw New ArgumentException
        End Select
    End Sub

    Private Sub ucSlider1_Click(sender As Object, e As EventArgs) Handles UcSlider1.Click
        OnClick(e)
    End Sub

    Private Sub onLabel_Click(ByVal sender As System.Object, e As EventArgs) Handles onLabel.Click
        ' Clicking the caption of the side already selected does nothing and raises no Click;
        ' otherwise it moves the slider and raises the switch's Click.
        If UcSlider1.IsLeft = True Then
            Return
        End If
        UcSlider1.IsLeft = True
        OnClick(e)
    End Sub

    Private Sub offLabel_Click(ByVal sender As System.Object, e As EventArgs) Handles offLabel.Click
        If UcSlider1.IsLeft = False Then
            Return
        End If
        UcSlider1.IsLeft = False
        OnClick(e)
    End Sub

    ''' <summary>
    ''' Columns 0 and 2 get the same width: the wider of the two captions, but never less than half
    ''' of the slider's width minus the divider. Example: captions of 30 and 42 px, a slider of 81
    ''' and a divider of 10 give Ceiling(35.5) = 36, so both columns are 42.
    ''' </summary>
    Private Sub OnLabelChanged(sender As Object, e As EventArgs) Handles onLabel.TextChanged, offLabel.TextChanged
        Dim s1 As Integer = System.Convert.ToInt32(Math.Ceiling(TextRenderer.MeasureText(onLabel.Text, onLabel.Font).Width))
        Dim s2 As Integer = System.Convert.ToInt32(Math.Ceiling(TextRenderer.MeasureText(offLabel.Text, offLabel.Font).Width))
        Dim s3 As Integer = CInt(Math.Ceiling((UcSlider1.Width - Divider.Width) / 2))
        Dim width As Integer = Math.Max(Math.Max(s1, s2), s3)

        tlpMain.ColumnStyles(0) = New ColumnStyle(SizeType.Absolute, width)
        tlpMain.ColumnStyles(2) = New ColumnStyle(SizeType.Absolute, width)
    End Sub
End Class
