''' <summary>
''' Provides one shared connection description: Current creates the instance on first use and
''' afterwards returns that same instance. Its ConnectionInfo reads the address from application
''' settings, and the port, user name and password are fixed field values.
''' </summary>
Public Class ConnectionSvc
    Private Shared _singleton As ConnectionSvc = Nothing

    Private Shared _lock As New Object

    Private _connection As New ConnectionInfo

    Public Shared ReadOnly Property Current As ConnectionSvc
        Get
            SyncLock _lock
                ' The lock ensures that threads arriving at the same time on first use create only
                ' one instance.
                If _singleton Is Nothing Then _singleton = New ConnectionSvc
            End SyncLock

            Return _singleton
        End Get
    End Property

    Public ReadOnly Property Connection As ConnectionInfo
        Get
            Return _connection
        End Get
    End Property

    Public ReadOnly Property Address As String
        Get
            Return _connection.IpAddress
        End Get
    End Property

    Public Class ConnectionInfo
        Public ReadOnly Property IpAddress As String
            Get
                ' This reads the setting on every access, so a changed address shows up without
                ' creating a new object.
                Return My.Settings.IPAddress
            End Get
        End Property
        Public ReadOnly IpPort As Integer = 22
        Public ReadOnly UserName As String = "root"
        Public ReadOnly Password As String = "<PASSWORD>"
    End Class

    ''' <summary>
    ''' The constructor is private, so code outside the class can only get the instance through
    ''' Current.
    ''' </summary>
    Private Sub New()
    End Sub
End Class
