' A popup user control lets the operator change the pin count for the mold. On load it takes its
' starting count from giNumMotors and subscribes to KeyPadForm.KeyPadClosed. Each time the keypad
' closes, the typed value is checked and, if valid, kept in _currentPinCount. OK or Cancel then
' closes the popup through BaseWorkspaceForm, and the caller reads PinCount and CreateNewRecipe.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI

Public Class ucChangePinCount
    Private _currentPinCount As Integer

    Public ReadOnly Property PinCount() As Integer
        Get
            Return _currentPinCount
        End Get
    End Property

    Public ReadOnly Property CreateNewRecipe() As Boolean
        Get
            Return btnCreateNewRecipe.Checked
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub _SetupValidation()
        tboxMoldPins.Tag = "giNumMotors"
        Call {tboxMoldPins}.ToArray.SetupNumericLimits()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        If Not DesignMode Then
            lblActiveRecipeOption.Text = LanguageI18N.I18N_ActiveRecipeOption
            lblMaxPins.Text = giMaxMotors.ToString
            lblMaxPinsAvailable.Text = LanguageI18N.I18N_MaxPinsAvailable
            lblPinsOnMold.Text = LanguageI18N.I18N_PinsOnMold

            btnCancel.Text = LanguageI18N.I18N_Cancel
            btnCreateNewRecipe.Text = LanguageI18N.I18N_CreateNewRecipe
            btnOK.Text = LanguageI18N.I18N_OK
            btnUseActiveRecipe.Text = LanguageI18N.I18N_ChangeActiveRecipePinsWarning

            ' Starting from giNumMotors means OK with no edit counts as unchanged.
            _currentPinCount = giNumMotors
            tboxMoldPins.sValue = _currentPinCount.ToString
            tboxMoldPins.Prompt = String.Format(LanguageI18N.I18N_EnterNumberOfPins, giMaxMotors)

            ' Called once by hand so the label is placed after its text and the text box are set
            ' up.
            lblMaxPins_SizeChanged(lblMaxPins, EventArgs.Empty)

            _SetupValidation()

            ' Paired with the RemoveHandler in OnParentChanged, so the control stops reacting to
            ' keypad closes once it leaves its parent.
            AddHandler KeyPadForm.KeyPadClosed, AddressOf KeyPadClosed
        End If
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)

        If Me.Parent Is Nothing Then
            RemoveHandler KeyPadForm.KeyPadClosed, AddressOf KeyPadClosed
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' An unchanged count reports Cancel, so the caller acts only on a real change.
        If _currentPinCount = giNumMotors Then
            BaseWorkspaceForm.ClosePopup(DialogResult.Cancel)
            Return
        End If

        BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub

    Private Sub lblMaxPins_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblMaxPins.SizeChanged, lblMaxPins.TextChanged, lblMaxPins.LocationChanged, tboxMoldPins.SizeChanged, tboxMoldPins.LocationChanged
        ' Centers the label under the text box. For example, Left 100, Width 80 and a label width
        ' of 20 give 100 + (80 - 20) / 2 = 130.
        lblMaxPins.Left = tboxMoldPins.Left + (tboxMoldPins.Width - lblMaxPins.Width) / 2
    End Sub

    Private Sub KeyPadClosed(ByRef ucSource As INumericInput)
        Try
            ' CInt throws on text that is not a number, and the Catch shows that message.
            Dim newPinCount As Integer = CInt(tboxMoldPins.sValue)

            If newPinCount <> _currentPinCount Then
                ' Only values from 1 to giMaxMotors inclusive are accepted. Otherwise
                ' _currentPinCount keeps its previous value.
                If newPinCount > giMaxMotors OrElse newPinCount < 1 Then
                    RALBETO.Framework.Core.UI.MessageBox.Show(String.Format(LanguageI18N.I18N_ErrorNumberOfPins, giMaxMotors), MessageBoxButtons.OK, Me)
                Else
                    _currentPinCount = newPinCount
                End If
            End If
        Catch ex As Exception
            RALBETO.Framework.Core.UI.MessageBox.Show(ex.Message, MessageBoxButtons.OK, Me)
        End Try
    End Sub
End Class
