' Watches one file and calls CreateVervangXML each time that file is written. Setting SRFile and
' calling Start creates a FileSystemWatcher on the file's folder. Each change event goes into a
' concurrent queue and starts a task. The tasks take turns under a lock on the Changes dictionary,
' which maps a path to the time its rebuild began, so the repeated notifications of one save lead
' to one call of ChangeDetected. Stop disables the watchers and drops them.
Imports System.IO
Imports System.Collections.Concurrent
Imports System.Threading
Imports System.Threading.Tasks
Imports Dordara.TDialog

Public Class DetectChanges

    ''' <summary>
    ''' Path of the watched file; the empty string means no file is set.
    ''' </summary>
    Private _srfile As String
    ''' <summary>
    ''' Filled by the watcher's event handler and drained one item per task, which moves the rebuild
    ''' off the event thread.
    ''' </summary>
    Private ReadOnly ChangesQueue As New ConcurrentQueue(Of Change)
    ''' <summary>
    ''' Maps a path to the UTC time its rebuild began; while a key is present, change events for
    ''' that path are ignored until the file is written later than that time.
    ''' </summary>
    Private Changes As New Dictionary(Of String, DateTime)
    ''' <summary>
    ''' Keyed by the watched file path; Run adds with Dictionary.Add, so calling Run twice without
    ''' Stop throws on the duplicate key.
    ''' </summary>
    Private _watchers As New Dictionary(Of String, FileSystemWatcher)

    ''' <summary>
    ''' The value is converted to String on assignment.
    ''' </summary>
    Public WriteOnly Property SRFile As Object
        Set(value As Object)
            _srfile = value
        End Set
    End Property


    Public Sub Start()
        If _srfile = "" Then Me.Finalize()

        ' A missing file gets no watcher, and any existing watchers are removed.
        If File.Exists(_srfile) Then
            Run()
        Else
            StopMonitor()
        End If
    End Sub
    Public Sub [Stop]()
        StopMonitor()
    End Sub
    Public Sub Run()
        Dim paths As New List(Of String)
        If _srfile <> "" Then paths.Add(_srfile)

        For Each filePath As String In paths

            Dim watcher As New FileSystemWatcher
            ' The watcher observes the file's folder and is narrowed to the single file by Filter.
            watcher.Path = Path.GetDirectoryName(filePath)
            watcher.IncludeSubdirectories = False
            ' Sets a 64 KB buffer for pending notifications.
            watcher.InternalBufferSize = 65536
            watcher.EnableRaisingEvents = True
            watcher.Filter = Path.GetFileName(filePath)
            ' Only last-write changes raise Changed; renames, creation and deletion are not
            ' reported.
            watcher.NotifyFilter = NotifyFilters.LastWrite
            AddHandler watcher.Changed, AddressOf watcherChanged

            _watchers.Add(filePath, watcher)
        Next

    End Sub


    Private Sub StopMonitor()
        ' Disabling each watcher before clearing stops further events from reaching
        ' watcherChanged.
        For Each key As String In _watchers.Keys
            _watchers.Item(key).EnableRaisingEvents = False
        Next


        _watchers.Clear()
    End Sub

    ''' <summary>
    ''' Returns a one-item list holding the watched file's folder with a trailing backslash, or an
    ''' empty list when no file is set.
    ''' </summary>
    Private Function GetPathName() As List(Of String)
        Dim paths As New List(Of String)
        Dim dirPath As String = ""
        If _srfile <> "" Then dirPath = Path.GetDirectoryName(_srfile) & "\"
        If dirPath <> "" Then paths.Add(dirPath)
        Return paths
    End Function

    ''' <summary>
    ''' Runs on the watcher's thread; it only enqueues the change and hands the work to a task, so
    ''' the event returns quickly.
    ''' </summary>
    Private Sub watcherChanged(ByVal source As Object, ByVal e As FileSystemEventArgs)           'changes detected by watcher
        ChangesQueue.Enqueue(
        New Change() With {
            .ChangeType = IO.WatcherChangeTypes.Changed,
            .FullPath = e.FullPath,
            .Name = e.Name
            })

        Task.Factory.StartNew(
            Sub()
                ' A task may dequeue a change queued by another event; each event adds one item
                ' and starts one task, so the counts still match.
                Dim queuedChange As Change

                ' The tasks take their turn: the dictionary is not thread-safe, and a rebuild waits
                ' for the one before it to end.
                SyncLock Changes
                    Dim processingTime As DateTime = DateTime.UtcNow

                    If ChangesQueue.TryDequeue(queuedChange) Then
                        ' Entries whose file was written after their rebuild started are dropped
                        ' first, so a path is ignored only until it is written again. Example: a
                        ' save at 10:00 rebuilt from 10:00:01 makes the other notifications of
                        ' that save ignored, while a save at 10:03 is handled.
                        Dim oldChanges = (From pair In Changes
                                          Where pair.Value < File.GetLastWriteTimeUtc(pair.Key)
                                          Select pair.Key).ToArray()

                        For Each key As String In oldChanges
                            Changes.Remove(key)
                        Next

                        ' Only the first change to a path after it was written triggers a rebuild;
                        ' the time stored is when this task took its turn, not when the event was
                        ' raised.
                        If Not Changes.ContainsKey(queuedChange.FullPath) Then
                            Changes.Add(queuedChange.FullPath, processingTime)

                            ' This handler always queues Changed, so the other cases are not
                            ' reached from here.
                            Select Case queuedChange.ChangeType
                                Case IO.WatcherChangeTypes.Changed
                                    ' ChangeDetected runs inside the lock, so while it waits for
                                    ' SRRunning, later tasks wait too.
                                    ChangeDetected(queuedChange.FullPath)
                                Case IO.WatcherChangeTypes.All
                                    Exit Select
                                Case Else
                                    Throw New ArgumentOutOfRangeException()
                            End Select
                        End If
                    End If
                End SyncLock
            End Sub
        )
    End Sub

    ''' <summary>
    ''' Loops without end, taking queued changes one at a time. Unlike watcherChanged, an entry here
    ''' expires five minutes after it was stored. For example, a path stored at 10:00 is handled
    ''' again by the first change dequeued after 10:05.
    ''' </summary>
    Private Sub ChangesBackgroundWorkerOnDoWork(sender As Object, doWorkEventArgs As System.ComponentModel.DoWorkEventArgs)
        While True
            Dim queuedChange As Change

            Dim processingTime As DateTime = DateTime.UtcNow

            If ChangesQueue.TryDequeue(queuedChange) Then
                Dim oldChanges = (From pair In Changes
                                  Where pair.Value.AddMinutes(5) < DateTime.UtcNow
                                  Select pair.Key).ToArray()

                For Each key As String In oldChanges
                    Changes.Remove(key)
                Next

                If Not Changes.ContainsKey(queuedChange.FullPath) Then
                    Changes.Add(queuedChange.FullPath, processingTime)

                    Select Case queuedChange.ChangeType
                        Case IO.WatcherChangeTypes.Changed
                            ChangeDetected(queuedChange.FullPath)
                        Case IO.WatcherChangeTypes.All
                            Exit Select
                        Case Else
                            Throw New ArgumentOutOfRangeException()
                    End Select
                End If
            End If

        End While
    End Sub

    Sub ChangeDetected(ByVal ChangedFile) 'de in deze directory veranderde file
        Dim rescol As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
        Dim tbljn(,) As String
        ' This is a plain string comparison, so the same file written as a different path, such as
        ' a relative one, does not match.
        If ChangedFile = _srfile Then 'it has the same file name
            LogAppEvent("Change to SR file detected", False)
            ' The dialog is shown once; the method then polls every second until SRRunning is
            ' false.
            If SRRunning Then
                TDialog.Show(rescol.GetString("SRRunning"), rescol.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            While SRRunning
                Thread.Sleep(1000)
            End While
            ' Stored Tabel settings, if there are any, are deleted before the XML is recreated.
            tbljn = GetAllSettings("VervangingsProcedure", "Tabel")
            If tbljn Is Nothing = False Then
                DeleteSetting("VervangingsProcedure", "Tabel")
            End If
            CreateVervangXML(False)
            LogAppEvent("Change to SR file processed", False)
        End If
    End Sub

End Class

''' <summary>
''' Carries one queued file notification; watcherChanged fills only ChangeType, FullPath and Name.
''' </summary>
Public Class Change
    Public Property ChangeType As WatcherChangeTypes
    Public Property FullPath As String
    Public Property Name As String
    Public Property OldFullPath As String
    Public Property OldName As String
End Class
