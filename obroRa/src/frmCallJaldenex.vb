' Dialog that shows a reason text, localized support region and phone labels, and exit buttons. On
' load it sets the label and button texts through _Labelize. It chooses button captions by run
' mode: LiveController gets exit-to-Windows plus shutdown, and any other mode gets only a plain
' exit. Each click handler asks the StandardFormHelper built in the constructor and closes the
' form only if the helper returns True.
Imports RALBETO.Framework.Core.UI

Public Class frmCallJaldenex

    ''' <summary>
    ''' Reason writes straight to lblReason without _Labelize, so a single ampersand in it is not
    ''' doubled.
    ''' </summary>
    Public Property Reason As String
        Get
            Return lblReason.Text
        End Get
        Set(value As String)
            lblReason.Text = value
        End Set
    End Property

    Private WithEvents _helper As StandardFormHelper = Nothing
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The helper, background and icon are set only outside design mode, and _helper stays
        ' Nothing otherwise. Both click handlers use _helper without a null check.
        If Not Me.DesignMode Then
            Me._helper = New StandardFormHelper(Me, True)
            Me.BackColor = UiStyles.DarkBackgroundColor
            Icon = My.Resources.eGate
        End If
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Not Me.DesignMode Then
            lblCallJaldenex.Text = _Labelize(LanguageI18N.I18N_CallJaldenex)
            lblRegion1.Text = _Labelize(LanguageI18N.I18N_SupportRegion1)
            lblRegion2.Text = _Labelize(LanguageI18N.I18N_SupportRegion2)
            lblRegion3.Text = _Labelize(LanguageI18N.I18N_SupportRegion3)
            lblPhone1.Text = _Labelize(LanguageI18N.I18N_SupportPhone1)
            lblPhone2.Text = _Labelize(LanguageI18N.I18N_SupportPhone2)
            lblPhone3.Text = _Labelize(LanguageI18N.I18N_SupportPhone3)

            ' Outside LiveController, btnExitToWin is hidden. Inside it, btnExit is relabeled as
            ' shutdown next to the exit-to-Windows button.
            If TheRunMode <> RunMode.LiveController Then
                btnExit.Text = _Labelize(LanguageI18N.I18N_Exit)
                btnExitToWin.Visible = False
            Else
                btnExitToWin.Text = _Labelize(LanguageI18N.I18N_ExitToWin)
                btnExit.Text = _Labelize(LanguageI18N.I18N_Shutdown)
            End If
        End If
    End Sub


    Private Sub btnExitToWin_Click(sender As Object, e As EventArgs) Handles btnExitToWin.Click
        ' If the helper returns False, the dialog stays open.
        If (_helper.ExitToWindows(True)) Then
            Me.Close()
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        If (_helper.PromptOnExit()) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' WinForms treats a single &amp; in label or button text as a mnemonic marker, so doubling
    ''' keeps it literal: "R&amp;D" becomes "R&amp;&amp;D" and shows as "R&amp;D".
    ''' </summary>
    Private Function _Labelize(value As String) As String
        Return value.Replace("&", "&&")
    End Function
End Class
