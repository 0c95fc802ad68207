Imports RALBETO.Framework.Core.UI

''' <summary>
''' The detailed cycle plot of one zone (ucSetupRecipesDDEditor.CurrentZone), shown as a popup;
''' with ShowCloseButton a Close button ends the popup.
''' </summary>
Public Class ucProductionRunModeSinglePlot
    Inherits UserControl
    Implements BaseWorkspaceForm.IAmSpecial

    Private ReadOnly _plot As New cwDetailedCyclePlot
    Private WithEvents btnClose As New ActionButton

    ''' <summary>
    ''' The property maps straight onto btnClose.Visible, which the constructor sets to False, so a
    ''' caller must set it to get a way to close the popup.
    ''' </summary>
    Public Property ShowCloseButton As Boolean
        Get
            Return btnClose.Visible
        End Get
        Set(value As Boolean)
            btnClose.Visible = value
        End Set
    End Property

    Public Sub New()
        btnClose.Dock = DockStyle.Bottom
        btnClose.Height = 60
        btnClose.Visible = False
        _plot.Dock = DockStyle.Fill
        ' The Fill control is added first, which puts it at the front of the z-order, so it is
        ' laid out last and takes the space left above the bottom-docked button.
        Controls.Add(_plot)
        Controls.Add(btnClose)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' At design time this returns before LanguageI18N or the recipe editor is touched.
        If DesignMode Then Return
        btnClose.Text = LanguageI18N.I18N_btClose
        ' The zone is read when the popup loads, so the plot shows whichever zone is current at
        ' that moment.
        _plot.SetupAndLoad(ucSetupRecipesDDEditor.CurrentZone, True)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        BaseWorkspaceForm.ClosePopup(DialogResult.OK)
    End Sub

    Public Function WantFill() As Boolean Implements BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function
End Class
