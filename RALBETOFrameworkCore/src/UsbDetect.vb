Imports System
Imports System.IO
Imports System.Management
Imports Splat

''' <summary>
''' Tracks one USB disk through WMI. CheckUsb scans the drives once, and after that only disk
''' creation and deletion events update the state.
''' </summary>
Public Class UsbDetect
    Implements IEnableLogger, IDisposable

#Region "Private fields"

    Private _managementEventWatcher As ManagementEventWatcher
    ' A folder standing in for the stick where WMI is not to be had (appSetting RemovableMediaFolder).
    Private ReadOnly _mediaFolder As String = Configuration.ConfigurationManager.AppSettings("RemovableMediaFolder")
    Private _driveName As String
    Private _driveLetter As String
    Private _isDetected As Boolean
    Private _isInitialized As Boolean

#End Region

#Region "Properties"

    ''' <summary>
    ''' Get USB name
    ''' </summary>
    ''' <value>User friendly USB name</value>
    Public ReadOnly Property DriveName As String
        Get
            Return _driveName
        End Get
    End Property

    ''' <summary>
    ''' Get USB drive name
    ''' </summary>
    ''' <value>The USB drive name on the system</value>
    Public Property DriveLetter As String
        Get
            Return _driveLetter
        End Get
        Private Set(value As String)
            If String.IsNullOrEmpty(value) Then
                _driveLetter = String.Empty
            Else
                ' For example "E:" becomes "E:\". Nothing or empty is stored as an empty string.
                _driveLetter = If(value.EndsWith(Path.DirectorySeparatorChar), value, value & Path.DirectorySeparatorChar)
            End If
        End Set
    End Property

#End Region

#Region "Events"

    Public Event Detected()
    Public Event Deleted()

#End Region

    Public Sub New()
        If Not String.IsNullOrEmpty(_mediaFolder) Then Return
        _managementEventWatcher = New ManagementEventWatcher

        ' WITHIN 1 makes WMI poll every second. __InstanceOperationEvent also covers
        ' modifications, but the handler acts only on creation and deletion.
        _managementEventWatcher.Query = New WqlEventQuery(
            "SELECT * FROM __InstanceOperationEvent WITHIN 1 WHERE TargetInstance ISA 'Win32_DiskDrive'")

        AddHandler _managementEventWatcher.EventArrived,
            Sub(sender, e)
                ' EventArrived is raised on a WMI worker thread, so Detected and Deleted handlers
                ' that touch controls must marshal to the UI thread.
                _EventArrivedHandler(sender, e)
            End Sub

        ' Events can arrive before CheckUsb has ever run.
        _managementEventWatcher.Start()

    End Sub

    ''' <summary>
    ''' Check for connected USB device and return to user
    ''' </summary>
    ''' <returns>True if the USB is connected, False otherwise</returns>
    Public Function CheckUsb() As Boolean

        ' The scan runs once per instance. Later calls return whatever state the events have left.
        If Not _isInitialized Then

            _InitializeUsb()
            ' Set even when the scan failed, so a failed scan is not retried.
            _isInitialized = True

        End If

        Return _isDetected

    End Function

    ''' <summary>
    ''' Initialize USB to get device information and status
    ''' </summary>
    Private Sub _InitializeUsb()

        Dim cursor = Windows.Forms.Cursor.Current

        Try

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            If Not String.IsNullOrEmpty(_mediaFolder) Then
                Me.DriveLetter = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _mediaFolder)
                _isDetected = Directory.Exists(Me.DriveLetter)
                Return
            End If
            Dim drives() As DriveInfo = DriveInfo.GetDrives()

            For Each drive In drives

                If _CheckUsb(drive.Name) Then

                    Me.DriveLetter = drive.Name
                    ' VolumeLabel throws for a drive that is not ready. The Catch below then
                    ' clears the letter and the name.
                    _driveName = drive.VolumeLabel

                    If String.IsNullOrEmpty(DriveLetter) Then Exit For

                    _isDetected = True
                    Exit For

                End If

            Next

        Catch ex As Exception

            ' _isDetected is left unchanged on failure.
            Me.Log.DebugException("Error reading the USB device!", ex)

            Me.DriveLetter = String.Empty
            _driveName = String.Empty

        Finally

            Windows.Forms.Cursor.Current = cursor

        End Try

    End Sub

    ''' <summary>
    ''' Helper method to check for USB device by device drive letter
    ''' </summary>
    ''' <param name="driveLetter">Device drive letter to check</param>
    ''' <returns>True if the USB device is detected, False otherwise</returns>
    ''' <remarks>
    ''' DriveLetter needs to be in this format "{letter}:\" for example "C:\" 
    ''' </remarks>
    Private Function _CheckUsb(driveLetter As String) As Boolean

        ' "E:\" becomes "E:" to match the Win32_LogicalDisk.DeviceID format.
        driveLetter = driveLetter.TrimEnd(Path.DirectorySeparatorChar)

        Using diskSearcher As New ManagementObjectSearcher(
            "select DeviceID, MediaType,InterfaceType from Win32_DiskDrive"), disks As ManagementObjectCollection = diskSearcher.Get()
        For Each disk As ManagementObject In disks
            ' Walks disk to partitions to logical disks, issuing one WMI query per level.
            Using partitionSearcher As New ManagementObjectSearcher(
                String.Format("associators of {{Win32_DiskDrive.DeviceID='{0}'}} where " & "AssocClass = Win32_DiskDriveToDiskPartition", disk("DeviceID"))), partitions As ManagementObjectCollection = partitionSearcher.Get()
            For Each partition As ManagementObject In partitions
                If partition IsNot Nothing Then
                    Using logicalSearcher As New ManagementObjectSearcher(String.Format("associators of {{Win32_DiskPartition.DeviceID='{0}'}} " & "where AssocClass= Win32_LogicalDiskToPartition",
                                                                   partition("DeviceID"))), logicalDisks As ManagementObjectCollection = logicalSearcher.Get
                    For Each logicalDisk As ManagementObject In logicalDisks
                        If logicalDisk IsNot Nothing Then
                            Using volumeSearcher As New ManagementObjectSearcher(
                                    String.Format("select DeviceID from Win32_LogicalDisk " & "where Name='{0}'", logicalDisk("Name"))), volumeResults As ManagementObjectCollection = volumeSearcher.Get, volumes As ManagementObjectCollection.ManagementObjectEnumerator = volumeResults.GetEnumerator
                            ' Only the first volume returned for the name is compared.
                            volumes.MoveNext()
                            Dim volume As ManagementObject = volumes.Current
                            ' The comparison ignores case. A disk counts if MediaType contains
                            ' "external" or InterfaceType contains "usb". And/Or evaluate both
                            ' sides, so all three properties are read for every volume.
                            If driveLetter.ToLowerInvariant.Equals(volume("DeviceID").ToString.ToLowerInvariant) _
                                    And (disk("MediaType").ToString.ToLowerInvariant.Contains("external") Or disk("InterfaceType").ToString.ToLowerInvariant.Contains("usb")) Then
                                Return True
                            End If
                            End Using

                        End If
                    Next
                    End Using

                End If
            Next
            End Using
        Next
        End Using

        Return False

    End Function

#Region "Private methods"

    ''' <summary>
    ''' Event arrived handler
    ''' </summary>
    ''' <param name="sender">
    ''' Current sender object
    ''' </param>
    ''' <param name="e">
    ''' Current event object
    ''' </param>
    Private Sub _EventArrivedHandler(sender As Object, e As EventArrivedEventArgs)

        Dim newEvent As ManagementBaseObject = e.NewEvent
        Dim deviceObject As ManagementBaseObject = DirectCast(newEvent("TargetInstance"), ManagementBaseObject)

        Me.Log.Debug(String.Format("UsbDetect event {0} arrived", newEvent.ClassPath.ClassName))

        Select Case newEvent.ClassPath.ClassName
            Case "__InstanceCreationEvent"

                'NOTE: If the inserted device isn't a USB then ignore it
                If Not deviceObject("InterfaceType").ToString = "USB" Then Exit Sub

                ' This is the disk Caption, not the volume label that CheckUsb stores, so
                ' DriveName varies with how the disk was found.
                _driveName = deviceObject("Caption").ToString()
                Me.DriveLetter = _GetDriveLetterFromDisk(deviceObject("Name").ToString())

                _isDetected = True
                RaiseEvent Detected()
            Case "__InstanceDeletionEvent"

                'NOTE: If the removed device isn't a USB then ignore it
                If Not deviceObject("InterfaceType").ToString = "USB" Then Exit Sub
                If Not String.IsNullOrEmpty(DriveLetter) AndAlso Directory.Exists(DriveLetter) Then Exit Sub

                _isDetected = False
                ' Raised for the removal of a USB disk while the tracked drive is not present.
                ' The letter and name are then cleared.
                RaiseEvent Deleted()

                Me.DriveLetter = String.Empty
                _driveName = String.Empty

        End Select

    End Sub

    ''' <summary>
    ''' Get USB drive letter from disk name
    ''' </summary>
    ''' <param name="Name">The disk name</param>
    ''' <returns>The USB drive letter</returns>
    ''' <remarks>DriveLetter is like C:\ D:\ etc...</remarks>
    Private Function _GetDriveLetterFromDisk(Name As String) As String

        Dim driveLetter As String = String.Empty
        Dim partitionDeviceId As String
        Dim partitionSearcher As ManagementObjectSearcher
        Dim partitionObject As ManagementObject
        Dim logicalSearcher As ManagementObjectSearcher
        Dim logicalObject As ManagementObject

        ' WQL string literals need escaped backslashes. For example, \\.\PHYSICALDRIVE1 becomes
        ' \\\\.\\PHYSICALDRIVE1.
        Name = Replace(Name, "\", "\\")

        partitionSearcher = New ManagementObjectSearcher(New ObjectQuery(
                         "ASSOCIATORS OF {Win32_DiskDrive.DeviceID=""" & Name &
                         """} WHERE AssocClass = Win32_DiskDriveToDiskPartition"))

        For Each partitionObject In partitionSearcher.Get()

            partitionDeviceId = partitionObject("DeviceID").ToString()

            logicalSearcher = New ManagementObjectSearcher(New ObjectQuery(
                           "ASSOCIATORS OF {Win32_DiskPartition.DeviceID=""" & partitionDeviceId &
                           """} WHERE AssocClass = Win32_LogicalDiskToPartition"))

            For Each logicalObject In logicalSearcher.Get()
                ' Several partitions yield a list such as "E:,F:" once the trailing comma is
                ' trimmed. An empty string means none were found.
                driveLetter = driveLetter & logicalObject("Name").ToString() & ","
            Next

        Next

        Return driveLetter.Trim(","c)

    End Function

#End Region

#Region "Disposable"

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Repeated calls do nothing after the first.
        If Not disposedValue Then
            Me.Log.Debug("UsbDetect disposed")

            ' Stop comes before Dispose so that no event reaches the handler during teardown.
            _managementEventWatcher?.Stop()
            _managementEventWatcher?.Dispose()
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
