' Shows a map of mold nozzles next to a zone overview, and keeps the selected zone the same in the
' overview, the map and the recipe editor's CurrentZone. A click in either view goes through
' SetExclusiveNozzle, which stores the zone as CurrentZone and selects only the matching nozzles
' on the map. The expand picture shows or hides the map, redraws its arrow image, and decides
' whether the clear-cycles button is visible. Cycle counters are cleared through a counter manager
' from the service locator, after the user confirms.
Imports Splat
Imports System.Drawing.Drawing2D
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.UI
Imports System.Drawing
Imports System

Public Class ucSetupRecipesSeqOverview
    Implements BaseWorkspaceForm.IAmSpecial

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes only the overview control; the map and the other controls are left alone.
    ''' </summary>
    Public Sub KillMe()
        ucOverview.Dispose()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Call MyBase.OnLoad(e)
        If Not DesignMode Then
            CommittableVarBase.ResetPendingUserValues()
            ' NozzleType and Source must be set before Nozzles is indexed, so that the DirectCast
            ' to LiveNozzle below succeeds.
            ucMoldMap.NozzleType = GetType(LiveNozzle)
            ucMoldMap.Source = gActiveSetup
            _nozzleHelper = New LiveNozzle.Helper(ucMoldMap)

            DirectCast(ucMoldMap.Nozzles(ucSetupRecipesDDEditor.CurrentZone), LiveNozzle).Selected = True
            ucOverview.SelectedZone = ucSetupRecipesDDEditor.CurrentZone
            picExpand.BackColor = UiStyles.ButtonSelectedColor
            SetPicExpandImage()
            btClearNumCycles.Text = LanguageI18N.I18N_Clearnumberofcycles
            ' SetPicExpandImage has already set the button's visibility; this check runs after it
            ' and applies on top.
            Dim usr As Integer = CInt(gActiveUserGroup)
            ' Be careful these constants are from the CoreEnum enum
            If usr = CoreEnum.UserTypeEnum.TechnicalService Then
                ' The tech cannot clear the cycle counters
                btClearNumCycles.Visible = False
            End If
        End If
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        Call MyBase.OnParentChanged(e)
        ' When the control is detached, the map is also removed from whatever container holds it.
        If Parent Is Nothing Then
            If Not ucMoldMap.Parent Is Nothing Then
                ucMoldMap.Parent.Controls.Remove(ucMoldMap)
            End If
        End If
    End Sub

    Private Sub ucOverview_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucOverview.SelectionChanged
        Dim Value As Integer = DirectCast(sender, ucSetupRecipesDDOverviewContainer).SelectedZone
        SetExclusiveNozzle(Value)
    End Sub

    Private Sub SetExclusiveNozzle(ByVal id As Integer)
        ucSetupRecipesDDEditor.CurrentZone = id
        For Each Nozzle As LiveNozzle In ucMoldMap.Nozzles
            ' Only nozzles whose ID equals id are selected; every other nozzle is deselected.
            Nozzle.Selected = Nozzle.ID = id
        Next
    End Sub

    Private Sub picExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picExpand.Click
        ucMoldMap.Visible = Not ucMoldMap.Visible
        SetPicExpandImage()
    End Sub

    Private Sub SetPicExpandImage()
        ' Example: a picture 40 wide gives widthPlus 32 and width 31. The visible map gives a
        ' left-pointing triangle (31,0),(0,16),(31,31); the hidden map gives a right-pointing one.
        Dim widthPlus = picExpand.Width - 8
        Dim width = widthPlus - 1
        Dim bmp As New Bitmap(widthPlus, widthPlus)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim p As Point()
        If ucMoldMap.Visible Then
            p = New Point() {New Point(width, 0), New Point(0, widthPlus \ 2), New Point(width, width)}
        Else
            p = New Point() {New Point(0, 0), New Point(0, width), New Point(width, widthPlus \ 2)}
        End If

        g.Clear(UiStyles.ButtonSelectedColor)
        g.DrawPolygon(Pens.White, p)
        g.FillPolygon(Brushes.White, p)
        g.Dispose()

        ' Stacks three copies of the arrow. For widthPlus 32 the height is 32*3+10=106, and the
        ' copies sit at y 0, 37 and 74, each widthPlus+5 apart.
        Dim bigBMP As New Bitmap(widthPlus, widthPlus * 3 + 8 + 2)

        g = Graphics.FromImage(bigBMP)
        g.Clear(UiStyles.ButtonSelectedColor)
        g.DrawImage(bmp, New Point(0, 0))
        g.DrawImage(bmp, New Point(0, widthPlus + 4 + 1))
        g.DrawImage(bmp, New Point(0, 2 * (widthPlus + 4 + 1)))
        g.Dispose()
        bmp.Dispose()
        ' The old image is disposed only after it is replaced, so the picture box never shows a
        ' disposed bitmap.
        Dim oldImage As Image = picExpand.Image
        picExpand.Image = bigBMP
        If oldImage IsNot Nothing Then oldImage.Dispose()


        Dim usr As Integer = CInt(gActiveUserGroup)
        ' The button appears only for operators, and only while the map is shown.
        If usr = CoreEnum.UserTypeEnum.Operator Then
            btClearNumCycles.Visible = ucMoldMap.Visible
        Else
            btClearNumCycles.Visible = False
        End If
    End Sub

    Private Sub ucMoldMap_NozzleClicked(ByVal sender As Object, ByVal e As RALBETO.Framework.Core.UI.MoldMap.NozzleClickedEventArgs) Handles ucMoldMap.NozzleClicked
        ' Updates the overview first, then syncs the editor's zone and the map's selection.
        ucOverview.SelectedZone = e.Nozzle.ID
        SetExclusiveNozzle(e.Nozzle.ID)
    End Sub

    Public Function WantFill() As Boolean Implements BaseWorkspaceForm.IAmSpecial.WantFill
        Return True
    End Function

    Private Sub btClearNumCycles_Click_1(sender As Object, e As EventArgs) Handles btClearNumCycles.Click
        ' If no counter manager is registered with the locator, the click does nothing.
        Dim cm = DirectCast(Locator.Current.GetService(GetType(ICounterManager), Nothing), ICounterManager)

        If cm Is Nothing Then Return

        ' Only OK clears the counters; any other answer returns without changes.
        Dim dRes As DialogResult = MessageBox.Show(LanguageI18N.I18N_QClearCounters, MessageBoxButtons.OKCancel)
        If dRes <> DialogResult.OK Then Return

        cm.ClearCycleCounter()


    End Sub

    ''' <summary>
    ''' Created in OnLoad after the map's nozzle type and source are set.
    ''' </summary>
    Private _nozzleHelper As LiveNozzle.Helper = Nothing

End Class
