' Detects removable USB disks through WMI and reports them as events. The constructor starts a
' watcher for disk creation and deletion, and its handler records the drive name and letter and
' updates a RemovableMediaManager. Each manager change is relayed as Changed, followed by Detected
' or Deleted. On its first call, CheckUsb scans the current drives, walking each disk through its
' partitions and logical disks to match a drive letter. The drive name, drive letter and detected
' flag are shared between the watcher thread and callers, and _syncRoot guards the scan and the
' name and letter updates.
Imports System.Management
Imports System.IO
Imports System.Windows.Forms
Imports Splat

Public Class _UsbDetect2 : Implements IEnableLogger

#Region " Constructor"

  Private WithEvents _managementEventWatcher As New ManagementEventWatcher

  Public Sub New()
    ' WITHIN 1 sets a one-second polling interval. The query also delivers modification events,
    ' but the handler acts only on creation and deletion.
    Me._managementEventWatcher.Query = New WqlEventQuery("SELECT * FROM __InstanceOperationEvent WITHIN 1 WHERE TargetInstance ISA 'Win32_DiskDrive'")
    AddHandler _managementEventWatcher.EventArrived, AddressOf _EventArrivedHandler
    Me._managementEventWatcher.Start()
    _removabelMediaManager = New RemovableMediaManager()
    AddHandler _removabelMediaManager.RemovableMediaChanged,
      Sub(sender As Object, e As RemovableMediaEventArgs)
        ' The flag follows the manager's contents: it is True while any medium is stored,
        ' whichever one changed.
        _isDetected = _removabelMediaManager.Values.Count() > 0

        Me.Log().Debug($"REMOVABLE MEDIA: {_isDetected} {e.Media.MediaName}, {e.Media.DriveLetter}, {e.MediaEvent}")

        ' Every event other than Added is relayed as Removed. The args are rebuilt with the same
        ' medium and this object as sender.
        If e.MediaEvent = RemovableMediaEvent.Added Then
          RaiseEvent Changed(Me, New RemovableMediaEventArgs(e.Media, RemovableMediaEvent.Added))
          RaiseEvent Detected()
        Else
          RaiseEvent Changed(Me, New RemovableMediaEventArgs(e.Media, RemovableMediaEvent.Removed))
          RaiseEvent Deleted()
        End If
      End Sub
  End Sub

#End Region

#Region "Public Properties"

  Public ReadOnly Property DriveName As String
    Get
      Return _driveName
    End Get
  End Property
  Private _driveName As String

  Public Property DriveLetter As String
    Get
      Return _driveLetter
    End Get
    Private Set(ByVal value As String)
      ' Normalises to a trailing backslash, so "E:" and "E:\" both store "E:\". Null or empty
      ' input becomes empty.
      If String.IsNullOrEmpty(value) Then
        _driveLetter = String.Empty
      Else
        _driveLetter = If(value.EndsWith("\"), value, $"{value}\")
      End If
    End Set
  End Property
  Private _driveLetter As String

#End Region

#Region "Events"

  Public Event Detected As DetectedEventHandler
  Public Event Deleted As DeletedEventHandler
  Public Event Changed As ChangedEventHandler

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' The first call scans the current drives under the lock, and later calls only read the flag,
  ''' which media events keep updating.
  ''' </summary>
  Public Function CheckUsb() As Boolean
    If Not _isInitialized Then
      SyncLock _syncRoot
        _InitializeUsb()
      End SyncLock
      _isInitialized = True
    End If
    Return _isDetected
  End Function

#End Region

#Region "Private Methods"

  Private Sub _InitializeUsb()
    Dim currCursor As Cursor = Cursor.Current
    Try
      ' Shows a wait cursor during the WMI scan and restores the previous one even on failure. An
      ' exception clears the letter and name but leaves the detected flag unchanged.
      Cursor.Current = Cursors.WaitCursor
      Dim drives As DriveInfo() = DriveInfo.GetDrives()
      _CheckDrives(drives)
    Catch ex As Exception
      Me.Log.DebugException("Error reading the USB device!", ex)
      Me.DriveLetter = String.Empty
      _driveName = String.Empty
    Finally
      Cursor.Current = currCursor
    End Try
  End Sub

  ''' <summary>
  ''' Stops at the first matching drive, so only that drive's letter is kept. With no match, the
  ''' letter and flag are left unchanged.
  ''' </summary>
  Private Sub _CheckDrives(ByVal drives As DriveInfo())
    For Each drive As DriveInfo In drives
      If _CheckUsb(drive.Name) Then
        Me.DriveLetter = drive.Name
        _isDetected = True
        Exit Sub
      End If
    Next
  End Sub

  ''' <summary>
  ''' Walks every disk, its partitions and their logical disks until one logical disk's device id
  ''' equals the given letter on a USB or external disk. A match sets the drive name, adds the
  ''' medium to the manager, which raises its change event, and returns True.
  ''' </summary>
  Private Function _CheckUsb(ByVal driveLetter As String) As Boolean
    ' DriveInfo names look like "E:\" while Win32_LogicalDisk DeviceID is "E:", so the backslash
    ' is dropped before comparing.
    driveLetter = driveLetter.TrimEnd(New Char() {"\"c})

    Using diskSearcher As New Management.ManagementObjectSearcher(
          "select DeviceID, MediaType,InterfaceType,Caption from Win32_DiskDrive"), diskDrives As ManagementObjectCollection = diskSearcher.Get()
    For Each diskDrive As ManagementObject In diskDrives
      Me.Log.Debug($"Checking drive {diskDrive("DeviceId")}")

      ' Doubled braces produce literal braces around the object path in the WQL associators query.
      Using partitionSearcher As New Management.ManagementObjectSearcher(
          $"associators of {{Win32_DiskDrive.DeviceID='{diskDrive("DeviceID")}'}} where AssocClass = Win32_DiskDriveToDiskPartition"), diskPartitions As ManagementObjectCollection = partitionSearcher.Get()

      For Each partition As ManagementObject In diskPartitions
        If partition IsNot Nothing Then
          Me.Log.Debug($"Checking partition {partition("DeviceId")}")

          Using logicalSearcher As New ManagementObjectSearcher(
              $"associators of {{Win32_DiskPartition.DeviceID='{partition("DeviceID")}'}} where AssocClass= Win32_LogicalDiskToPartition"), logicalDisks As ManagementObjectCollection = logicalSearcher.Get()

          For Each logicalDisk As ManagementObject In logicalDisks
            If logicalDisk IsNot Nothing Then
              Me.Log.Debug($"Checking logical {logicalDisk("Name")}")

              Using volumeSearcher As New ManagementObjectSearcher(
                $"select DeviceID from Win32_LogicalDisk where Name='{logicalDisk("Name")}'"), volumes As ManagementObjectCollection = volumeSearcher.Get(), driveLetters As ManagementObjectCollection.ManagementObjectEnumerator = volumes.GetEnumerator()
              ' Only the first volume returned for the logical disk name is compared.
              driveLetters.MoveNext()
              Dim driveLetter2 As ManagementObject = CType(driveLetters.Current, ManagementObject)

              ' The letter comparison ignores case. The disk qualifies when its media type
              ' mentions external or its interface type mentions usb, in any case.
              If (driveLetter.ToLowerInvariant().Equals(driveLetter2("DeviceID").ToString().ToLowerInvariant()) = True And
                  (diskDrive("MediaType").ToString().ToLowerInvariant().Contains("external") Or
                   diskDrive("InterfaceType").ToString().ToLowerInvariant().Contains("usb"))) Then
                ' Keyed by the disk DeviceID so that a removal event's Name can find the entry.
                ' Stores the disk caption, which the removal event compares against.
                _driveName = CStr(diskDrive("Caption"))
                _removabelMediaManager.Add(CStr(diskDrive("DeviceId")), New RemovableMedia(CStr(logicalDisk("Caption")), driveLetter))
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

  ''' <summary>
  ''' Runs on the watcher's thread. A created USB disk sets the name and letter under the lock and
  ''' is added to the manager. A deleted one is removed from the manager, and the name and letter
  ''' are cleared only when its caption equals the current drive name.
  ''' </summary>
  Private Sub _EventArrivedHandler(sender As Object, e As EventArrivedEventArgs)

    Dim baseObj As ManagementBaseObject = e.NewEvent
    Dim instance As Object = baseObj("TargetInstance")

    Select Case baseObj.ClassPath.ClassName
      Case "__InstanceCreationEvent"
        ' Compares the interface text exactly with "USB", unlike the scan, which ignores case and
        ' also accepts external media types.
        If instance.Item("InterfaceType").ToString() = "USB" Then
          SyncLock _syncRoot
            _driveName = instance.Item("Caption").ToString()
            Me.DriveLetter = _GetDriveLetterFromDisk(instance.Item("Name").ToString())
          End SyncLock
          ' Keyed by the disk's Name, which the deletion branch uses to remove the entry.
          _removabelMediaManager.Add(instance.Item("Name"), New RemovableMedia(instance.Item("Caption"), Me.DriveLetter))
        End If
      Case "__InstanceDeletionEvent"
        If instance.Item("InterfaceType").ToString() = "USB" Then
          _removabelMediaManager.Remove(instance.Item("Name"))
          SyncLock _syncRoot
            If instance.Item("Caption").ToString() = Me.DriveName Then
              Me.DriveLetter = String.Empty
              _driveName = String.Empty
            End If
          End SyncLock
        End If
    End Select
  End Sub

  ''' <summary>
  ''' Follows a disk to its first partition, then to that partition's logical disks, and returns the
  ''' first logical disk's name, such as "E:", or empty.
  ''' </summary>
  Private Function _GetDriveLetterFromDisk(ByVal Name As String) As String
    Dim driveLetter As String = String.Empty

    ' A disk name such as \\.\PHYSICALDRIVE1 needs every backslash doubled inside the quoted WQL
    ' key.
    Name = Replace(Name, "\", "\\")

    ' Only the first partition is examined, so a letter on a later partition is not returned.
    Dim disks As ManagementObject = New ManagementObjectSearcher(New ObjectQuery(
      $"ASSOCIATORS OF {{Win32_DiskDrive.DeviceID=""{Name}""}} WHERE AssocClass = Win32_DiskDriveToDiskPartition")).
      Get().OfType(Of ManagementObject)().FirstOrDefault()

    If disks Is Nothing Then Return String.Empty

    Dim partitions As Management.ManagementObjectSearcher =
        New Management.ManagementObjectSearcher(New ObjectQuery(
          $"ASSOCIATORS OF {{Win32_DiskPartition.DeviceID=""{disks("DeviceID")}""}} WHERE AssocClass = Win32_LogicalDiskToPartition"))

    Dim partitions2 As IEnumerable(Of ManagementObject) = partitions.Get().OfType(Of ManagementObject)()
    driveLetter = partitions2.Select(Function(m As ManagementObject) $"{m("Name")}").FirstOrDefault()

    ' FirstOrDefault gives Nothing when no logical disk exists, and that becomes an empty string
    ' here.
    Return If(String.IsNullOrEmpty(driveLetter), "", driveLetter)
  End Function

#End Region

#Region "Private Fields"

  ''' <summary>
  ''' Set by a successful scan and recomputed on every manager change.
  ''' </summary>
  Private _isDetected As Boolean
  ''' <summary>
  ''' Once True, CheckUsb no longer scans and only returns the flag.
  ''' </summary>
  Private _isInitialized As Boolean
  Private ReadOnly _syncRoot As New Object

#End Region

#Region "Delegates"

  Delegate Sub DetectedEventHandler()

  Delegate Sub DeletedEventHandler()

  Delegate Sub ChangedEventHandler(sender As Object, e As RemovableMediaEventArgs)

#End Region

#Region "Added Class and Fields"

  ''' <summary>
  ''' Created and subscribed in the constructor. Its contents decide the detected flag.
  ''' </summary>
  Private WithEvents _removabelMediaManager As RemovableMediaManager

#End Region

End Class

''' <summary>
''' Lock-protected map from disk id to medium. Add and Remove raise RemovableMediaChanged outside
''' the lock, after the map has changed.
''' </summary>
Public Class RemovableMediaManager

  Private _removableMedia As New Dictionary(Of String, RemovableMedia)()
  Private ReadOnly _sync As New Object

  Public Sub Add(deviceId As String, media As RemovableMedia)
    SyncLock _sync
      ' Assigning through the indexer overwrites an existing id instead of throwing, and Added is
      ' raised in that case too.
      _removableMedia(deviceId) = media
    End SyncLock
    RaiseEvent RemovableMediaChanged(Me, New RemovableMediaEventArgs(media, RemovableMediaEvent.Added))
  End Sub

  Public Sub Remove(deviceId As String)
    Dim removed As Boolean = False
    Dim media As RemovableMedia = Nothing
    SyncLock _sync
      If _removableMedia.ContainsKey(deviceId) Then
        media = _removableMedia(deviceId)
        removed = _removableMedia.Remove(deviceId)
      End If
    End SyncLock
    ' Removing an unknown id changes nothing and raises no event.
    If removed Then
      RaiseEvent RemovableMediaChanged(Me, New RemovableMediaEventArgs(media, RemovableMediaEvent.Removed))
    End If
  End Sub

  Public ReadOnly Property Values() As IEnumerable(Of RemovableMedia)
    Get
      SyncLock _sync
        ' Returns a copied list, so callers can enumerate it without holding the lock.
        Return _removableMedia.Values.OfType(Of RemovableMedia)().ToList()
      End SyncLock
    End Get
  End Property

  Public Event RemovableMediaChanged(sender As Object, e As RemovableMediaEventArgs)


End Class

''' <summary>
''' Pairs a medium's display name with its drive letter.
''' </summary>
Public Class RemovableMedia

  Public Sub New(name As String, driveLetter As String)
    MediaName = name
    Me.DriveLetter = driveLetter
  End Sub
  ''' <summary>
  ''' Get Or set MediaName
  ''' </summary>
  Property MediaName() As [String]
    Get
      Return _MediaName
    End Get
    Set(value As [String])
      _MediaName = value
    End Set
  End Property
  Private _MediaName As [String]

  ''' <summary>
  ''' Get Or set DriveLetter
  ''' </summary>
  Property DriveLetter() As [String]
    Get
      Return _DriveLetter
    End Get
    Set(value As [String])
      _DriveLetter = value
    End Set
  End Property
  Private _DriveLetter As [String]
End Class

''' <summary>
''' Event data carrying the medium and whether it was added or removed. Both values are set only by
''' the constructor.
''' </summary>
Public Class RemovableMediaEventArgs
  Inherits EventArgs
  Public Sub New(media As RemovableMedia, mediaEvent As RemovableMediaEvent)
    _Media = media
    _MediaEvent = mediaEvent
  End Sub
  ''' <summary>
  ''' Get media
  ''' </summary>
  Public ReadOnly Property Media() As RemovableMedia
    Get
      Return _Media
    End Get
  End Property
  Private _Media As RemovableMedia
  ''' <summary>
  ''' Get MediaEvent
  ''' </summary>
  Public ReadOnly Property MediaEvent() As RemovableMediaEvent
    Get
      Return _MediaEvent
    End Get
  End Property
  Private _MediaEvent As RemovableMediaEvent
End Class
