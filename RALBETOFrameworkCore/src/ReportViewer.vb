' Shows an HTML report as a rendered picture and lets the user export the HTML to a folder they
' choose. LoadReport writes the HTML to a file under the app's reports folder and points a
' WebBrowser at it. When the page finishes loading, the browser is drawn into a bitmap, which is
' shown in a picture box inside a vertical scroller. Export asks for a file name on an on-screen
' keyboard, then opens a folder picker, either as a workspace popup or as a separate form. It then
' writes ReportContent into that folder, asking the user to overwrite or rename if the file
' already exists. Each successful save stores its folder in the ReportPath setting and raises
' FinalDirectory.
Imports System.IO
Imports RALBETO.Framework.Core.UI
Imports Splat


Public Class ReportViewer
    Implements ICoreSettings
    Implements IOutOfWorkspace
    Implements IEnableLogger

    ''' <summary>
    ''' Settings key for the folder the export picker opens in. OnLoad seeds it from the reports
    ''' folder, and each successful save replaces it.
    ''' </summary>
    Public Const ReportPathSetting = "ReportPath"
    Public Const ReportSettingClientId = "ReportViewer" 'A constant for the core settings service
    Private Const _REPORT_EXTENSION = ".html"

    ''' <summary>
    ''' Never added to a container in this class; it only renders the page so DrawToBitmap can
    ''' capture it.
    ''' </summary>
    Private WithEvents _webBrowser As WebBrowser
    Private WithEvents _appEnv As IAppEnv
    Private _filePath As String
    Private _title As String
    Private _reportContent As String
    Private _verticalScroller As VerticalScroller = Nothing
    Private _exportName As String
    Private _InitialDirectory As String


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        _appEnv = Locator.Current.GetService(Of IAppEnv)()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Runs only at run time. The scroller must exist before any report finishes loading,
        ' because the DocumentCompleted handler calls ScrollToTop on it.
        If (DesignMode = False) Then
            _verticalScroller = New VerticalScroller(BrowserViewportPanel)

            AddHandler Language.LanguageChanged, AddressOf _I18NUpdate
            ' Called once so the button texts are set now, and again by the handler on every
            ' language change.
            _I18NUpdate()

            'Initialize the default report path setting
            Dim appEnv = Locator.Current.GetService(Of IAppEnv)()
            Me.SettingsSetDefault(ReportPathSetting, appEnv.ReportsPath)
        End If

        Dock = DockStyle.Fill
    End Sub

    Public Property ReportContent As String
        Get
            Return _reportContent
        End Get
        Set(value As String)
            _reportContent = value
        End Set
    End Property

    Public Property InitialDirectory As String
        Get
            Return _InitialDirectory
        End Get
        Set(ByVal value As String)
            _InitialDirectory = value
        End Set
    End Property

    Public ReadOnly Property ClientId As String Implements ICoreSettings.ClientId
        Get
            Return ReportSettingClientId
        End Get
    End Property

    Public Event FinalDirectory(ByVal path As String)

    Public Sub Export()
        ExportButton.PerformClick()
    End Sub

    Public Sub LoadReport(title As String, htmlContent As String, exportName As String)
        ' All three arguments must be non-empty. Otherwise the call does nothing and the current
        ' picture stays.
        If Not String.IsNullOrEmpty(title) AndAlso Not String.IsNullOrEmpty(htmlContent) AndAlso Not String.IsNullOrEmpty(exportName) Then
            _title = title
            ' The title becomes the file name; for example, "Sales" gives ReportsPath\Sales.html.
            _filePath = Path.Combine(_appEnv.ReportsPath, $"{_title}{_REPORT_EXTENSION}")
            ReportContent = htmlContent
            _exportName = exportName

            Dim oldCursor = Cursor.Current
            Try
                Cursor.Current = Cursors.WaitCursor
                If (Directory.Exists(_appEnv.ReportsPath) = False) Then
                    Directory.CreateDirectory(_appEnv.ReportsPath)
                End If
                'Create a web browser to change the html to a images to be render on the screen
                If _webBrowser IsNot Nothing Then
                    _webBrowser.Dispose()
                End If
                _webBrowser = New WebBrowser With {
                    .Margin = Padding.Empty,
                    .Padding = Padding.Empty,
                    .Width = BrowserViewportPanel.Width
                }
                ' With scrollbars off, the captured bitmap holds only page content.
                _webBrowser.ScrollBarsEnabled = False 'Hide's the scrollbar from the web browser
                AddHandler _webBrowser.DocumentCompleted, Sub(sender, e)
                                                              'Resize the WebBrowser
                                                              Dim body = CType(CType(_webBrowser.Document.DomDocument, mshtml.IHTMLDocument2).body, mshtml.IHTMLElement2)
                                                              ' The height is the body's scroll height plus its
                                                              ' top and bottom margins, times 1.2. For example,
                                                              ' 1000 + 8 + 8 = 1016, and 1016 × 1.2 = 1219.2,
                                                              ' which converts to 1219. The width follows the
                                                              ' viewport panel.
                                                              Dim size = New Size(BrowserViewportPanel.Width, CType((body.scrollHeight + Integer.Parse(CObj(body).topMargin) + Integer.Parse(CObj(body).bottomMargin)) * 1.2, Integer))
                                                              'Resize the web browser and the picture box
                                                              _webBrowser.Size = size
                                                              ReportPictureBox.Size = size

                                                              Dim bmp = New Bitmap(size.Width, size.Height)
                                                              _webBrowser.DrawToBitmap(bmp, New Rectangle(0, 0, size.Width, size.Height))
                                                              ' The old image is disposed only after the new one
                                                              ' is assigned, so the picture box never shows a
                                                              ' disposed bitmap.
                                                              Dim oldImage = ReportPictureBox.Image
                                                              ReportPictureBox.Image = bmp
                                                              If oldImage IsNot Nothing Then
                                                                  oldImage.Dispose()
                                                              End If
                                                              _verticalScroller.ScrollToTop()
                                                          End Sub

                'Create a temporary html file to load the web browser
                Using sw As StreamWriter = New StreamWriter(_filePath)
                    sw.Write(ReportContent)
                End Using
                'Load the web browser and a picture box
                _webBrowser.Navigate(_filePath)
            Catch ex As Exception
                ' The error is logged and shown to the user; Finally restores the cursor either
                ' way.
                Me.Log().ErrorException($"Error loading a report {title}", ex)
                MessageBox.WillContinue(ex)
            Finally
                Cursor.Current = oldCursor
            End Try
        End If
    End Sub

    Private Sub _I18NUpdate()
        CloseButton.Text = I18N_Close
        ExportButton.Text = I18N_Export
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Inside the workspace the control closes as a dialog with OK; outside it, it raises the
        ' IOutOfWorkspace Close event.
        If (BaseWorkspaceForm.IsInWorkspace) Then
            RaiseEvent CloseDialog(DialogResult.OK) 'Close w/ DialogResult.OK instead of cancel
        Else
            RaiseEvent Close(Me, New EventArgs())
        End If
    End Sub

    Public Event CloseDialog(result As DialogResult)
    Public Event Close(s As Object, ev As EventArgs) Implements IOutOfWorkspace.Close

    Private Sub ExportButton_Click(sender As Object, e As EventArgs) Handles ExportButton.Click
        Dim filename = $"{_exportName}"
        ' Cancelling the keyboard gives an empty name, which skips the export.
        filename = If(KeyBoardForm.ShowKeyBoard(filename, I18N_EnterTheNewName, ParentForm, Integer.MaxValue, False, False, Nothing, Nothing, True, AddressOf FilePathValidator.ValidateFileName) = DialogResult.OK, $"{KeyBoardForm.Value}", String.Empty)
        If Not String.IsNullOrEmpty(filename) Then
            _OpenFileExplorer($"{filename}{_REPORT_EXTENSION}")
        End If
    End Sub

    Private Function _ShowKeyboard(filename As String, caption As String) As String
        ' Uses the given caption, or the default prompt if it is empty. Returns the entered name
        ' plus ".html", or an empty string on cancel.
        filename = If(KeyBoardForm.ShowKeyBoard(filename, If(String.IsNullOrEmpty(caption), I18N_EnterTheNewName, caption), ParentForm, Integer.MaxValue, False, False, Nothing, Nothing, True, AddressOf FilePathValidator.ValidateFileName) = DialogResult.OK, $"{KeyBoardForm.Value}", String.Empty)
        If String.IsNullOrEmpty(filename) Then Return String.Empty
        Return $"{filename}{_REPORT_EXTENSION}"
    End Function

    Private Sub _OpenFileExplorer(filename As String)
        ' The picker starts in the last folder saved to, taken from the setting.
        Dim fop = New FileOpen With {
            .InitialDirectory = Me.SettingsGet(ReportPathSetting),
            .NavigateFolders = True
        }
        ' In workspace mode, this closes the popup; the ShowPopup callback then saves if the
        ' result is OK.
        AddHandler fop.CloseDialog, Sub(result)
                                        BaseWorkspaceForm.ClosePopup(result)
                                    End Sub
        If BaseWorkspaceForm.IsInWorkspace Then
            BaseWorkspaceForm.ShowPopup(fop, Sub(popup, result, context)
                                                 If result = DialogResult.OK Then
                                                     _SaveFile(filename, fop.SelectedFolder)
                                                 End If
                                             End Sub)
        Else
            ' Outside the workspace, the picker's own Close event reads its Result to decide
            ' whether to save.
            AddHandler fop.Close, Sub(s, ev)
                                      If fop.Result = DialogResult.OK Then
                                          _SaveFile(filename, fop.SelectedFolder)
                                      End If
                                  End Sub

            OutOfWorkspaceFormHelpers.CreateForm(fop, ParentForm)
        End If
    End Sub

    Private Sub _SaveFile(fileName As String, selectedFolder As String)
        If String.IsNullOrEmpty(fileName) Then Exit Sub
        ' Each name is checked again after a rename. For example, if "Report.html" exists, the
        ' user refuses to overwrite and types "Report2", then "Report2.html" is tested before
        ' writing.
        Do While File.Exists($"{Path.Combine(selectedFolder, fileName)}")
            ' OK overwrites the existing file and ends the loop.
            If MessageBox.Show(LanguageI18N.I18N_FileExistOverwrite, MessageBoxButtons.OKCancel, Me) = DialogResult.OK Then
                _SaveFile($"{Path.Combine(selectedFolder, fileName)}")
                Exit Sub
            Else
                ' Strips the folder and extension so the keyboard shows the bare name. An empty
                ' reply means the user cancelled the save.
                fileName = _ShowKeyboard(Path.GetFileNameWithoutExtension($"{Path.Combine(selectedFolder, fileName)}"), LanguageI18N.I18N_FileExistsEnterNewName)
                If String.IsNullOrEmpty(fileName) Then Exit Sub
            End If
        Loop
        _SaveFile($"{Path.Combine(selectedFolder, fileName)}")
    End Sub

    Private Sub _SaveFile(filePath As String)
        Try
            Using sw As StreamWriter = New StreamWriter(filePath)
                sw.Write(ReportContent)
            End Using
            ' The folder of the written file is reported to listeners and becomes the picker's
            ' next starting folder.
            Dim finalPath = Path.GetDirectoryName(filePath)
            RaiseEvent FinalDirectory(finalPath)
            Me.SettingsSet(ReportPathSetting, finalPath)
            Me.SettingsSave()
        Catch ex As Exception
            ' A failed write only shows the exception text. The setting is not updated, because
            ' those steps come after the write.
            MessageBox.Show($"{I18N_ErrorDescription}{vbCrLf}--------------------{vbCrLf}{ex.Message}{vbCrLf}{vbCrLf}", MessageBoxButtons.OK, Me)
        End Try
    End Sub

End Class
