''' <summary>
''' A form that hosts the FileOpen1 file browser control and forwards its settings and selection
''' through its own members. On Load it listens for the control's Close event, raises CloseDialog
''' with the control's result and then closes itself. It also serves as the parent for positioning
''' message boxes.
''' </summary>
Public Class FileExplorerForm
    Implements IMessageBoxManager

    Private _settingsSvc As ISettingsSvc
    Private _settings As ISettingsSvc
    Private _baseFolder As String
    ''' <summary>
    ''' This is copied to FileOpen1 only during Load, so it must be assigned before the form is
    ''' shown. Later changes do not reach the control.
    ''' </summary>
    Public RenameAction As Action(Of IEnumerable(Of String))

#Region " EVENT "

    Public Event CloseDialog(result As DialogResult)

#End Region

#Region " INIT "

    Public Sub New(ByVal initialDirectory As String, Optional defaultDirectory As String = "")

        InitializeComponent()

        ' The control setup is skipped in the designer.
        If Not UI.Helper.DesignMode Then

            With FileOpen1
                .InitialDirectory = initialDirectory
                .DisplayCycleFilter = True
                .DefaultDirectory = defaultDirectory
            End With

        End If

    End Sub

    Public Sub Sort(ByVal column As Integer, ByVal sort As SortOrder)
        FileOpen1.Sort(column, sort)
    End Sub

    Private Sub FileOpenForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If UI.Helper.DesignMode Then
            Return
        End If

        ' The result is raised to listeners before the form closes, so handlers can still read
        ' SelectedFiles and SelectedFolder.
        AddHandler FileOpen1.Close, Sub()
                                        RaiseEvent CloseDialog(FileOpen1.Result)
                                        Me.Close()
                                    End Sub

        FileOpen1.RenameAction = Me.RenameAction

    End Sub

#End Region

    Public Property NavigateFolders As Boolean
        Get
            Return FileOpen1.NavigateFolders
        End Get
        Set(value As Boolean)
            FileOpen1.NavigateFolders = value
        End Set
    End Property

    Public ReadOnly Property SelectedFiles() As IEnumerable(Of String)
        Get
            Return FileOpen1.SelectedFiles
        End Get
    End Property

    Public ReadOnly Property SelectedFolder() As String
        Get
            Return FileOpen1.SelectedFolder
        End Get
    End Property


    ''' <summary>
    ''' Returning the form itself lets FormPositionProvider lay a dialog over this form's client
    ''' area when this form is the active one.
    ''' </summary>
    Public ReadOnly Property MessageBoxParent As Control Implements IMessageBoxManager.MessageBoxParent
        Get
            Return Me
        End Get
    End Property
End Class
