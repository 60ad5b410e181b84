' Mirrors a user-kept list of local folders into one or two sync folders and keeps the copies up
' to date while monitoring runs. The folder list is stored in the OleDb table "folders" and shown
' in DataGridView_Klasor. Starting creates one FileSystemWatcher per listed folder. Each watcher
' event is filtered and de-duplicated through dicPendingEvents, and then one worker thread is
' started per sync folder. Each worker copies, deletes or renames the matching path under the sync
' folder, then goes back to the UI thread through Invoke to lower thread_count and release its
' event key. Closing or minimizing hides the form to the tray unless the exit menu has set
' app_can_be_closed.
Imports System.IO
Imports System.Data.OleDb

Public Class frmMain

    ''' <summary>
    ''' Backing table for DataGridView_Klasor: column 0 holds the hidden integer id and column 1
    ''' holds the folder path. kayitListele_Klasor clears and refills it from the database.
    ''' </summary>
    Private dtKayitlar_Klasor As New DataTable()

    ''' <summary>
    ''' Holds one watcher per listed folder while monitoring runs. A Count above zero is how the
    ''' folder-pick buttons and kayitListele_Klasor tell that monitoring is on.
    ''' </summary>
    Private watchers As FileSystemWatcher() = {}
    ''' <summary>
    ''' FormClosing cancels the close and hides to the tray unless this is True. Only the exit menu
    ''' item sets it.
    ''' </summary>
    Private app_can_be_closed As Boolean = False
    ''' <summary>
    ''' Rebuilt by start_watchers from the non-empty sync text boxes, so it holds zero, one or two
    ''' entries. Every event starts one worker per entry, and the handlers read it from watcher
    ''' threads.
    ''' </summary>
    Private sync_folder_paths As String() = {}
    ''' <summary>
    ''' Count of live worker threads. It is changed only through Interlocked, and stopping or
    ''' exiting is refused while it is above zero.
    ''' </summary>
    Private thread_count As Integer = 0

    ''' <summary>
    ''' Copies the five stored settings into the controls. When saveSettings is True, everything is
    ''' written straight back, which also creates or removes the Run registry value to match
    ''' chkAutoLaunch.
    ''' </summary>
    Private Sub lokalAyarlariGoster(Optional ByVal saveSettings As Boolean = False)

        Me.txtHedefKlasorOneDrive.Text = LokalAyarlar.OzellikDegerGetir("SyncFolderOneDrive", "")
        Me.txtHedefKlasorGoogleDrive.Text = LokalAyarlar.OzellikDegerGetir("SyncFolderGoogleDrive", "")
        ' The stored text is what localAyarlariKaydet writes with Boolean.ToString, and it
        ' converts back to Boolean implicitly on assignment.
        Me.chkAutoStartWatchers.Checked = LokalAyarlar.OzellikDegerGetir("chkAutoStartWatchers", "False")
        Me.chkAutoLaunch.Checked = LokalAyarlar.OzellikDegerGetir("chkAutoLaunch", "True")
        Me.chkLogErrors.Checked = LokalAyarlar.OzellikDegerGetir("chkLogErrors", "False")

        If saveSettings Then
            localAyarlariKaydet()
        End If

    End Sub

    ''' <summary>
    ''' Writes all five settings on every call, then makes the current user's Run key match
    ''' chkAutoLaunch. The value is named after Application.ProductName; an existing value is left
    ''' as it is and not overwritten with the current path.
    ''' </summary>
    Private Sub localAyarlariKaydet()

        LokalAyarlar.OzellikDegerKaydet("SyncFolderOneDrive", Me.txtHedefKlasorOneDrive.Text)
        LokalAyarlar.OzellikDegerKaydet("SyncFolderGoogleDrive", Me.txtHedefKlasorGoogleDrive.Text)
        LokalAyarlar.OzellikDegerKaydet("chkAutoStartWatchers", Me.chkAutoStartWatchers.Checked.ToString)
        LokalAyarlar.OzellikDegerKaydet("chkAutoLaunch", Me.chkAutoLaunch.Checked.ToString)
        LokalAyarlar.OzellikDegerKaydet("chkLogErrors", Me.chkLogErrors.Checked.ToString)

        If Me.chkAutoLaunch.Checked Then
            Try
                Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                If rkApp.GetValue(Application.ProductName) Is Nothing Then
                    rkApp.SetValue(Application.ProductName, Application.ExecutablePath)
                End If
                rkApp.Close()
            Catch ex As Exception
                MsgBox("Can't set registry key. Please start program with administrator rights." & vbCrLf & ex.Message)
                ' Once frmMain_Load has attached the CheckedChanged handlers, unchecking here
                ' re-enters localAyarlariKaydet through checkbox_CheckedChanged, and that call
                ' takes the removal branch.
                Me.chkAutoLaunch.Checked = False
                LokalAyarlar.OzellikDegerKaydet("chkAutoLaunch", Me.chkAutoLaunch.Checked.ToString)
            End Try
        Else
            Try
                Dim rkApp As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                If Not rkApp.GetValue(Application.ProductName) Is Nothing Then
                    rkApp.DeleteValue(Application.ProductName)
                End If
                rkApp.Close()
            Catch ex As Exception
                MsgBox("Can't remove registry key. Please start program with administrator rights." & vbCrLf & ex.Message)
                Me.chkAutoLaunch.Checked = False
                LokalAyarlar.OzellikDegerKaydet("chkAutoLaunch", Me.chkAutoLaunch.Checked.ToString)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shared handler for the three checkboxes. It is attached in frmMain_Load only after the
    ''' stored values are shown, so loading them does not trigger a save.
    ''' </summary>
    Private Sub checkbox_CheckedChanged(ByVal sender As Object, _
    ByVal e As EventArgs)

        localAyarlariKaydet()

    End Sub

    ''' <summary>
    ''' Refused while watchers exist, because sync_folder_paths is captured only when monitoring
    ''' starts. Cancelling the dialog clears the path and saves the empty value, which drops this
    ''' sync target.
    ''' </summary>
    Private Sub btnKlasorSecOneDrive_Click(sender As System.Object, e As System.EventArgs) Handles btnKlasorSecOneDrive.Click

        If watchers.Count > 0 Then
            MsgBox("Please stop monitoring first.")
            Exit Sub
        End If

        Dim klasoryolu As String = ""
        Dim dialog As New FolderBrowserDialog
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            klasoryolu = dialog.SelectedPath

            Me.txtHedefKlasorOneDrive.Text = klasoryolu

            localAyarlariKaydet()

        Else
            Me.txtHedefKlasorOneDrive.Text = ""

            localAyarlariKaydet()

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the first sync folder button, but for the second text box. A cancelled dialog
    ''' again clears and saves the path.
    ''' </summary>
    Private Sub btnKlasorSecGoogleDrive_Click(sender As System.Object, e As System.EventArgs) Handles btnKlasorSecGoogleDrive.Click

        If watchers.Count > 0 Then
            MsgBox("Please stop monitoring first.")
            Exit Sub
        End If

        Dim klasoryolu As String = ""
        Dim dialog As New FolderBrowserDialog
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            klasoryolu = dialog.SelectedPath

            Me.txtHedefKlasorGoogleDrive.Text = klasoryolu

            localAyarlariKaydet()

        Else
            Me.txtHedefKlasorGoogleDrive.Text = ""

            localAyarlariKaydet()

        End If

    End Sub

    ''' <summary>
    ''' Builds the status text from the watcher and thread counts using four cases. For example, 1
    ''' watcher and 3 threads gives "1 watcher and 3 threads are running...". The same text is added
    ''' to the tray tooltip. Zero watchers with zero threads hides the label and resets the tooltip
    ''' to the product name. The method touches controls, so background threads reach it only
    ''' through Invoke.
    ''' </summary>
    Private Sub updateWatcherCountLabel()

        Dim watchers_count As Integer = watchers.Count
        ' The field is read once into a local, so every branch below sees the same value even if
        ' workers change the counter meanwhile.
        Dim thread_count As Integer = Me.thread_count

        If watchers_count = 0 And thread_count = 0 Then
            Me.LabelKayitSayisi_Watcher.Visible = False
            NotifyIcon1.Text = Application.ProductName
            Exit Sub
        ElseIf watchers_count > 0 And thread_count > 0 Then
            If watchers_count = 1 Then
                Me.LabelKayitSayisi_Watcher.Text = watchers_count & " watcher"
            Else
                Me.LabelKayitSayisi_Watcher.Text = watchers_count & " watchers"
            End If
            If thread_count = 1 Then
                Me.LabelKayitSayisi_Watcher.Text &= " and " & thread_count & " thread"
            Else
                Me.LabelKayitSayisi_Watcher.Text &= " and " & thread_count & " threads"
            End If
            Me.LabelKayitSayisi_Watcher.Text &= " are running..."
        ElseIf watchers_count > 0 Then
            If watchers_count = 1 Then
                Me.LabelKayitSayisi_Watcher.Text = watchers_count & " watcher is running..."
            Else
                Me.LabelKayitSayisi_Watcher.Text = watchers_count & " watchers are running..."
            End If
        Else
            If thread_count = 1 Then
                Me.LabelKayitSayisi_Watcher.Text = thread_count & " thread is running..."
            Else
                Me.LabelKayitSayisi_Watcher.Text = thread_count & " threads are running..."
            End If
        End If
        Me.LabelKayitSayisi_Watcher.Visible = True
        NotifyIcon1.Text = Application.ProductName & vbCrLf & Me.LabelKayitSayisi_Watcher.Text

    End Sub

    ''' <summary>
    ''' Lets worker threads pass parameterless methods to Control.Invoke so they run on the UI
    ''' thread.
    ''' </summary>
    Public Delegate Sub delegate_SubWithoutParameters()
    ''' <summary>
    ''' Called before each worker's Start, so the counter is raised before the worker can lower it.
    ''' Invoke blocks until the label is refreshed.
    ''' </summary>
    Private Sub increaseThreadCount()

        Threading.Interlocked.Increment(Me.thread_count)
        Me.Invoke(New delegate_SubWithoutParameters(AddressOf updateWatcherCountLabel))

    End Sub

    ''' <summary>
    ''' Workers call this through Me.Invoke, so it already runs on the UI thread, and its own Invoke
    ''' runs inline there.
    ''' </summary>
    Private Sub decreaseThreadCount()

        Threading.Interlocked.Decrement(Me.thread_count)
        Me.Invoke(New delegate_SubWithoutParameters(AddressOf updateWatcherCountLabel))

    End Sub

    ''' <summary>
    ''' Keys of events whose workers are still running; the values are unused. A key is an event
    ''' prefix plus the full path. Changed and Created share one prefix, so a Created and a Changed
    ''' event for the same path collapse while either is pending. Every access holds SyncLock on
    ''' this dictionary.
    ''' </summary>
    Private dicPendingEvents As New Dictionary(Of String, String)

    Public Delegate Sub delegate_removePendingEvent(ByVal event_key As String)
    ''' <summary>
    ''' Runs on the UI thread through Invoke from each worker. With two sync folders, the first
    ''' worker to finish removes the key, and Remove on a key that is already gone simply returns
    ''' False.
    ''' </summary>
    Private Sub removePendingEvent(ByVal event_key As String)

        Try
            SyncLock dicPendingEvents
                dicPendingEvents.Remove(event_key)
            End SyncLock
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Takes no lock itself; the event handlers call it inside SyncLock dicPendingEvents so the
    ''' check and the following add happen together.
    ''' </summary>
    Private Function getDoesPendingEventExist(ByVal event_key As String) As Boolean

        Return dicPendingEvents.ContainsKey(event_key)

    End Function

    ''' <summary>
    ''' Dictionary.Add throws on a duplicate key and the exception is swallowed here. Callers check
    ''' for the key first under the same lock.
    ''' </summary>
    Private Sub addPendingEvent(ByVal event_key As String)

        Try
            dicPendingEvents.Add(event_key, "")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closes from the window, from Resize on minimize and from the auto-start path in Load all
    ''' arrive here, and all of them become a hide-to-tray unless the exit flag is set.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If app_can_be_closed = False Then
            Me.Visible = False
            NotifyIcon1.Visible = True
            e.Cancel = True
        End If

    End Sub

    Private Sub formBosalt()

        Me.LabelKayitSayisi_Watcher.Text = ""

    End Sub

    ''' <summary>
    ''' Opens the shared settings connection if needed, binds and styles the folder grid, and shows
    ''' the stored settings. It then lists the folders, attaches the checkbox handlers, and may
    ''' start monitoring straight into the tray.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If baglanti.cnDatabaseLokalAyarlar.State <> ConnectionState.Open Then baglanti.cnDatabaseLokalAyarlar.Open()

        Me.TabControl1.SelectedIndex = 1

        With Me.DataGridView_Klasor

            ' Column order matters: other code reads the id from column 0 and the path from column
            ' 1 by index.
            dtKayitlar_Klasor.Columns.Add("id", GetType(Integer))
            dtKayitlar_Klasor.Columns.Add("Folder")
            .DataSource = dtKayitlar_Klasor

            .Columns(0).Width = 80
            .Columns(1).Width = 400

            Dim iKonum As Integer = 0
            For iKonum = 0 To 0
                .Columns(iKonum).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(iKonum).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next

            For iKonum = 1 To 1
                .Columns(iKonum).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(iKonum).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Next
            ' The id stays in the bound table for deletes but is hidden from the user.
            .Columns(0).Visible = False

        End With

        Me.TabControl1.SelectedIndex = 0

        formBosalt()

        ' True only when chkAutoLaunch has never been stored, meaning the first run. In that case
        ' the settings are saved at once, so the "True" default creates the Run entry, and
        ' auto-start is skipped for this launch.
        Dim baslangictaCalistir As Boolean = IIf(LokalAyarlar.OzellikDegerGetir("chkAutoLaunch", "") = "", True, False)

        lokalAyarlariGoster(baslangictaCalistir)
        kayitListele_Klasor()

        ' Attached after lokalAyarlariGoster so that setting the loaded values does not fire
        ' saves.
        AddHandler chkAutoStartWatchers.CheckedChanged, AddressOf checkbox_CheckedChanged
        AddHandler chkAutoLaunch.CheckedChanged, AddressOf checkbox_CheckedChanged
        AddHandler chkLogErrors.CheckedChanged, AddressOf checkbox_CheckedChanged

        ' Close is queued with BeginInvoke so it runs after Load finishes. FormClosing then
        ' cancels it and hides the form, so the program starts in the tray with watchers already
        ' running.
        If chkAutoStartWatchers.Checked And Not baslangictaCalistir Then
            btnBaslat_Click(Me, EventArgs.Empty)
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If

    End Sub


    ''' <summary>
    ''' Disposes any old watchers, rebuilds the sync target list from the text boxes, and loads the
    ''' folder list. For each folder it starts the initial copy threads and then a watcher. If there
    ''' is no sync path or no folder, it returns with a message, leaving watchers empty and the
    ''' buttons unchanged.
    ''' </summary>
    Private Sub start_watchers()

        If watchers.Count > 0 Then
            For Each fs In watchers
                fs.Dispose()
            Next
        End If

        watchers = {}
        sync_folder_paths = {}

        If Me.txtHedefKlasorOneDrive.Text <> "" Then
            ' The OneDrive box is added first, so when both are set it is index 0 and the Google
            ' Drive box is index 1.
            sync_folder_paths = sync_folder_paths.Concat(New String() {Me.txtHedefKlasorOneDrive.Text}).ToArray
        End If

        If Me.txtHedefKlasorGoogleDrive.Text <> "" Then
            sync_folder_paths = sync_folder_paths.Concat(New String() {Me.txtHedefKlasorGoogleDrive.Text}).ToArray
        End If

        If sync_folder_paths.Count = 0 Then
            MsgBox("Please select at least 1 sync folder.")
            Exit Sub
        End If

        ' getFolderArray also deletes database rows whose directories no longer exist, so only
        ' existing folders are watched.
        Dim folders As veri_tipleri.structure_folder() = getFolderArray()

        If folders.Count = 0 Then
            MsgBox("Please define at least 1 folder.")
            Exit Sub
        End If

        For Each f In folders
            ' Starts the full-folder copies before the watcher exists. Those copies run at the
            ' same time as the events that follow.
            initializeFolder(f.path)
            ' Grows the array by one. With Count = n, ReDim to upper bound n gives n+1 slots, and
            ' the new slot is Count - 1.
            ReDim Preserve watchers(watchers.Count)
            watchers(watchers.Count - 1) = New FileSystemWatcher
            watchers(watchers.Count - 1).Path = f.path
            watchers(watchers.Count - 1).IncludeSubdirectories = True
            ' Only name changes and last-write changes raise events. An attribute-only or
            ' security-only change is not mirrored.
            watchers(watchers.Count - 1).NotifyFilter = IO.NotifyFilters.LastWrite Or IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName

            AddHandler watchers(watchers.Count - 1).Changed, AddressOf OnChanged
            AddHandler watchers(watchers.Count - 1).Created, AddressOf OnCreated
            AddHandler watchers(watchers.Count - 1).Deleted, AddressOf OnDeleted
            AddHandler watchers(watchers.Count - 1).Renamed, AddressOf OnRenamed
            AddHandler watchers(watchers.Count - 1).Error, AddressOf OnError

            ' Enabled last, so no event can arrive before all handlers are attached. The events
            ' are raised on thread-pool threads.
            watchers(watchers.Count - 1).EnableRaisingEvents = True
        Next

        updateWatcherCountLabel()

        Me.btnDurdur.Enabled = True
        Me.btnBaslat.Enabled = False

    End Sub

    ''' <summary>
    ''' Disposing stops new events. Workers that are already running keep going, which is why the
    ''' button and the exit menu check thread_count first.
    ''' </summary>
    Private Sub stop_watchers()

        If watchers.Count > 0 Then
            For Each fs In watchers
                fs.Dispose()
            Next
        End If
        watchers = {}

        Me.btnDurdur.Enabled = False
        Me.btnBaslat.Enabled = True

        updateWatcherCountLabel()

    End Sub

    ''' <summary>
    ''' Starts one copy thread per sync target for this source folder, raising thread_count before
    ''' each Start.
    ''' </summary>
    Private Sub initializeFolder(ByVal folder_path As String)

        For Each sync_folder_path As String In sync_folder_paths
            Dim t As New Threading.Thread(AddressOf workerInitializeFolder)
            Dim p As New veri_tipleri.structure_parameters
            p.folder_path = folder_path
            p.sync_folder_path = sync_folder_path
            increaseThreadCount()
            t.Start(p)
        Next

    End Sub

    ''' <summary>
    ''' Copies the whole source tree only when its mirror directory is missing. An existing mirror
    ''' is left untouched, so changes made while monitoring was off are not copied here.
    ''' </summary>
    Private Sub workerInitializeFolder(ByVal parameters As veri_tipleri.structure_parameters)

        Dim folder_path As String = parameters.folder_path
        Dim sync_folder_path As String = parameters.sync_folder_path

        ' Colons and a leading directory separator are stripped so the source path becomes
        ' relative and Path.Combine appends it instead of returning it. For example, C:\Docs under
        ' D:\OneDrive maps to D:\OneDrive\C\Docs, and /home/u/docs under /sync maps to
        ' /sync/home/u/docs. The change, create, delete and rename workers build targets the same
        ' way and must stay in step.
        Dim target_path As String = IO.Path.Combine(sync_folder_path, folder_path.Replace(":", "").TrimStart(IO.Path.DirectorySeparatorChar))
        If Not My.Computer.FileSystem.DirectoryExists(target_path) Then
            Try
                ' The third argument allows overwriting any files already in the target.
                My.Computer.FileSystem.CopyDirectory(folder_path, target_path, True)
            Catch ex As Exception
                Dim log_txt As String = "folder couldn't be copied" & folder_path & ex.Message
                Dim t As New Threading.Thread(AddressOf log_error)
                t.Start(log_txt)
            End Try
        End If

        ' Runs on every path, including after a failed copy, so the status label returns to zero
        ' once all initial copies end.
        Me.Invoke(New delegate_SubWithoutParameters(AddressOf decreaseThreadCount))

    End Sub

    ''' <summary>
    ''' Runs on its own thread for each message. If chkLogErrors is checked, it appends one line to
    ''' error_log.txt under dosya_konumlari.strPathAppDir, and any I/O failure is swallowed.
    ''' </summary>
    Private Sub log_error(ByVal error_text As String)

        If Not chkLogErrors.Checked Then Exit Sub

        Try
            Dim log_path As String = IO.Path.Combine(dosya_konumlari.strPathAppDir, "error_log.txt")
            If Not IO.File.Exists(log_path) Then
                Dim sw As IO.StreamWriter = IO.File.CreateText(log_path)
                sw.WriteLine(error_text)
                sw.Close()
            Else
                Dim sw As New IO.StreamWriter(log_path, True)
                sw.WriteLine(error_text)
                sw.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the extension is exactly ".tmp". The string comparison is
    ''' case-sensitive, and if GetExtension throws, the result is False.
    ''' </summary>
    Private Function getFileExtensionIsExcluded(ByVal file_path As String)

        Try
            If Path.GetExtension(file_path) = ".tmp" Then
                Return True
            End If
        Catch ex As Exception

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Runs on a watcher thread. Under the lock, it drops the event if the same path already has a
    ''' Created or Changed event pending; otherwise it records the key and starts one
    ''' workerOnChanged per sync target.
    ''' </summary>
    Private Sub OnChanged(sender As Object, e As System.IO.FileSystemEventArgs)

        If getFileExtensionIsExcluded(e.FullPath) = True Then Exit Sub

        Dim event_key As String = "OnCreatedOnChanged" & e.FullPath
        SyncLock dicPendingEvents
            If getDoesPendingEventExist(event_key) Then Exit Sub
            addPendingEvent(event_key)
        End SyncLock

        For Each sync_folder_path As String In sync_folder_paths
            Dim t As New Threading.Thread(AddressOf workerOnChanged)
            Dim p As New veri_tipleri.structure_parameters
            p.file_system_event_args = e
            p.sync_folder_path = sync_folder_path
            p.event_key = event_key
            increaseThreadCount()
            t.Start(p)
        Next

    End Sub

    ''' <summary>
    ''' Copies a changed file over its mirror. A changed directory does nothing, because directory
    ''' contents arrive through their own events. If the path vanished before this ran, the
    ''' attribute read fails and the worker goes straight to finish.
    ''' </summary>
    Private Sub workerOnChanged(ByVal parameters As veri_tipleri.structure_parameters)

        Dim e = parameters.file_system_event_args
        Dim sync_folder_path As String = parameters.sync_folder_path

        Dim isDir As Boolean = False

        Try
            Dim att = File.GetAttributes(e.FullPath)

            If (att And FileAttributes.Directory) = FileAttributes.Directory Then
                isDir = True
            End If
        Catch ex As Exception
            ' Every exit must pass through finish. Skipping it would leave thread_count above
            ' zero, which blocks stop and exit, and would keep the key, so later events for this
            ' path would be dropped forever.
            GoTo finish
        End Try

        Try
            If Not My.Computer.FileSystem.DirectoryExists(e.FullPath) And Not My.Computer.FileSystem.FileExists(e.FullPath) Then
                'file or directory can't get changed, so skip
                GoTo finish
            End If
        Catch ex As Exception
            GoTo finish
        End Try

        ' Same target mapping as in workerInitializeFolder.
        Dim target_path As String = IO.Path.Combine(sync_folder_path, e.FullPath.Replace(":", "").TrimStart(IO.Path.DirectorySeparatorChar))
        If isDir Then

        Else
            Try
                My.Computer.FileSystem.CopyFile(e.FullPath, target_path, True)
            Catch ex As Exception
                Dim log_txt As String = "file couldn't be copied" & e.FullPath & ex.Message
                Dim t As New Threading.Thread(AddressOf log_error)
                t.Start(log_txt)
            End Try
        End If

finish:
        ' Holds the key 25 ms longer after the copy, so repeat events from the same write that
        ' arrive in this window are dropped.
        Threading.Thread.Sleep(25)

        ' The counter is lowered before the key is released. Both run on the UI thread and in this
        ' order.
        Me.Invoke(New delegate_SubWithoutParameters(AddressOf decreaseThreadCount))

        Me.Invoke(New delegate_removePendingEvent(AddressOf removePendingEvent), parameters.event_key)

    End Sub

    ''' <summary>
    ''' Same de-duplication as OnChanged, with the shared key prefix, so a new file that also raises
    ''' Changed is copied once per pending window.
    ''' </summary>
    Private Sub OnCreated(sender As Object, e As System.IO.FileSystemEventArgs)

        If getFileExtensionIsExcluded(e.FullPath) = True Then Exit Sub

        Dim event_key As String = "OnCreatedOnChanged" & e.FullPath
        SyncLock dicPendingEvents
            If getDoesPendingEventExist(event_key) Then Exit Sub
            addPendingEvent(event_key)
        End SyncLock

        For Each sync_folder_path As String In sync_folder_paths
            Dim t As New Threading.Thread(AddressOf workerOnCreated)
            Dim p As New veri_tipleri.structure_parameters
            p.file_system_event_args = e
            p.sync_folder_path = sync_folder_path
            p.event_key = event_key
            increaseThreadCount()
            t.Start(p)
        Next

    End Sub

    ''' <summary>
    ''' Like workerOnChanged, but a created directory is copied with all its contents and a created
    ''' file overwrites any existing mirror.
    ''' </summary>
    Private Sub workerOnCreated(ByVal parameters As veri_tipleri.structure_parameters)

        Dim e = parameters.file_system_event_args
        Dim sync_folder_path As String = parameters.sync_folder_path

        Dim isDir As Boolean = False

        Try
            Dim att = File.GetAttributes(e.FullPath)

            If (att And FileAttributes.Directory) = FileAttributes.Directory Then
                isDir = True
            End If
        Catch ex As Exception
            GoTo finish
        End Try

        Try
            If Not My.Computer.FileSystem.DirectoryExists(e.FullPath) And Not My.Computer.FileSystem.FileExists(e.FullPath) Then
                'file or directory can't get created, so skip
                GoTo finish
            End If
        Catch ex As Exception
            GoTo finish
        End Try

        Dim target_path As String = IO.Path.Combine(sync_folder_path, e.FullPath.Replace(":", "").TrimStart(IO.Path.DirectorySeparatorChar))
        If isDir Then
            Try
                My.Computer.FileSystem.CopyDirectory(e.FullPath, target_path, True)
            Catch ex As Exception
                Dim log_txt As String = "folder couldn't be copied" & e.FullPath & ex.Message
                Dim t As New Threading.Thread(AddressOf log_error)
                t.Start(log_txt)
            End Try
        Else
            Try
                My.Computer.FileSystem.CopyFile(e.FullPath, target_path, True)
            Catch ex As Exception
                Dim log_txt As String = "file couldn't be copied" & e.FullPath & ex.Message
                Dim t As New Threading.Thread(AddressOf log_error)
                t.Start(log_txt)
            End Try
        End If

finish:
        Threading.Thread.Sleep(25)

        Me.Invoke(New delegate_SubWithoutParameters(AddressOf decreaseThreadCount))

        Me.Invoke(New delegate_removePendingEvent(AddressOf removePendingEvent), parameters.event_key)

    End Sub

    ''' <summary>
    ''' Uses its own key prefix, so a delete is never folded into a pending create or change on the
    ''' same path.
    ''' </summary>
    Private Sub OnDeleted(sender As Object, e As System.IO.FileSystemEventArgs)

        If getFileExtensionIsExcluded(e.FullPath) = True Then Exit Sub

        Dim event_key As String = "OnDeleted" & e.FullPath
        SyncLock dicPendingEvents
            If getDoesPendingEventExist(event_key) Then Exit Sub
            addPendingEvent(event_key)
        End SyncLock

        For Each sync_folder_path As String In sync_folder_paths
            Dim t As New Threading.Thread(AddressOf workerOnDeleted)
            Dim p As New veri_tipleri.structure_parameters
            p.file_system_event_args = e
            p.sync_folder_path = sync_folder_path
            p.event_key = event_key
            increaseThreadCount()
            t.Start(p)
        Next

    End Sub

    ''' <summary>
    ''' The source no longer exists, so the kind of item is decided from the mirror. A directory is
    ''' checked first and removed with all its contents; if neither a directory nor a file exists
    ''' there, nothing happens.
    ''' </summary>
    Private Sub workerOnDeleted(ByVal parameters As veri_tipleri.structure_parameters)

        Dim e = parameters.file_system_event_args
        Dim sync_folder_path As String = parameters.sync_folder_path

        Dim target_path As String = IO.Path.Combine(sync_folder_path, e.FullPath.Replace(":", "").TrimStart(IO.Path.DirectorySeparatorChar))
        If My.Computer.FileSystem.DirectoryExists(target_path) Then
            Try
                My.Computer.FileSystem.DeleteDirectory(target_path, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
                Dim log_txt As String = "folder couldn't be deleted" & target_path & ex.Message
                Dim t As New Threading.Thread(AddressOf log_error)
                t.Start(log_txt)
            End Try
        ElseIf My.Computer.FileSystem.FileExists(target_path) Then
            Try
                My.Computer.FileSystem.DeleteFile(target_path)
            Catch ex As Exception
                Dim log_txt As String = "file couldn't be deleted" & target_path & ex.Message
                Dim t As New Threading.Thread(AddressOf log_error)
                t.Start(log_txt)
            End Try
        End If

        Threading.Thread.Sleep(25)

        Me.Invoke(New delegate_SubWithoutParameters(AddressOf decreaseThreadCount))

        Me.Invoke(New delegate_removePendingEvent(AddressOf removePendingEvent), parameters.event_key)

    End Sub

    ''' <summary>
    ''' The key is built from the new path only, so two renames to the same name while one is
    ''' pending collapse into one.
    ''' </summary>
    Private Sub OnRenamed(sender As Object, e As System.IO.RenamedEventArgs)

        If getFileExtensionIsExcluded(e.FullPath) = True Then Exit Sub

        Dim event_key As String = "OnRenamed" & e.FullPath
        SyncLock dicPendingEvents
            If getDoesPendingEventExist(event_key) Then Exit Sub
            addPendingEvent(event_key)
        End SyncLock

        For Each sync_folder_path As String In sync_folder_paths
            Dim t As New Threading.Thread(AddressOf workerOnRenamed)
            Dim p As New veri_tipleri.structure_parameters
            p.renamed_event_args = e
            p.sync_folder_path = sync_folder_path
            p.event_key = event_key
            increaseThreadCount()
            t.Start(p)
        Next

    End Sub

    ''' <summary>
    ''' If the mirror of the old path exists, it is renamed in place after deleting anything already
    ''' at the new mirror path. Otherwise the item is copied fresh from its new source path.
    ''' </summary>
    Private Sub workerOnRenamed(ByVal parameters As veri_tipleri.structure_parameters)

        Dim e As System.IO.RenamedEventArgs = parameters.renamed_event_args
        Dim sync_folder_path As String = parameters.sync_folder_path

        Dim isDir As Boolean = False

        Try
            Dim att = File.GetAttributes(e.FullPath)

            If (att And FileAttributes.Directory) = FileAttributes.Directory Then
                isDir = True
            End If
        Catch ex As Exception
            GoTo finish
        End Try

        Dim source_path As String = IO.Path.Combine(sync_folder_path, e.OldFullPath.Replace(":", "").TrimStart(IO.Path.DirectorySeparatorChar))
        Dim target_path As String = IO.Path.Combine(sync_folder_path, e.FullPath.Replace(":", "").TrimStart(IO.Path.DirectorySeparatorChar))
        If isDir Then
            If My.Computer.FileSystem.DirectoryExists(source_path) Then
                Try
                    If My.Computer.FileSystem.DirectoryExists(target_path) Then
                        My.Computer.FileSystem.DeleteDirectory(target_path, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                    End If

                    ' RenameDirectory and RenameFile take only a new name, not a path. GetFileName
                    ' keeps the last segment, so e.Name "sub\b.txt" gives "b.txt" inside the old
                    ' item's parent.
                    My.Computer.FileSystem.RenameDirectory(source_path, IO.Path.GetFileName(e.Name))
                Catch ex As Exception
                    Dim log_txt As String = "folder couldn't be renamed" & source_path & ex.Message
                    Dim t As New Threading.Thread(AddressOf log_error)
                    t.Start(log_txt)
                End Try
            Else
                Try
                    My.Computer.FileSystem.CopyDirectory(e.FullPath, target_path, True)
                Catch ex As Exception
                    Dim log_txt As String = "folder couldn't be copied" & e.FullPath & ex.Message
                    Dim t As New Threading.Thread(AddressOf log_error)
                    t.Start(log_txt)
                End Try
            End If
        Else
            If My.Computer.FileSystem.FileExists(source_path) Then
                Try
                    If My.Computer.FileSystem.FileExists(target_path) Then
                        My.Computer.FileSystem.DeleteFile(target_path)
                    End If

                    My.Computer.FileSystem.RenameFile(source_path, IO.Path.GetFileName(e.Name))
                Catch ex As Exception
                    Dim log_txt As String = "file couldn't be renamed" & source_path & ex.Message
                    Dim t As New Threading.Thread(AddressOf log_error)
                    t.Start(log_txt)
                End Try
            Else
                Try
                    My.Computer.FileSystem.CopyFile(e.FullPath, target_path, True)
                Catch ex As Exception
                    Dim log_txt As String = "file couldn't be copied" & e.FullPath & ex.Message
                    Dim t As New Threading.Thread(AddressOf log_error)
                    t.Start(log_txt)
                End Try
            End If
        End If

' Unlike the other workers, there is no 25 ms hold here, so the key is released as soon as the
' work ends.
finish:
        Me.Invoke(New delegate_SubWithoutParameters(AddressOf decreaseThreadCount))

        Me.Invoke(New delegate_removePendingEvent(AddressOf removePendingEvent), parameters.event_key)

    End Sub

    ''' <summary>
    ''' Receives watcher errors and does nothing with them.
    ''' </summary>
    Private Sub OnError(sender As Object, e As System.IO.ErrorEventArgs)

    End Sub
    ''' <summary>
    ''' Reads every row of folders. Rows whose location is no longer a directory are deleted through
    ''' kayitSil_Klasor without dialogs, and the rest are returned as id and path pairs. Each
    ''' deletion relists the grid, and may restart watchers, while this reader is still open.
    ''' </summary>
    Private Function getFolderArray() As veri_tipleri.structure_folder()

        Dim liste As veri_tipleri.structure_folder() = {}

        Dim cmdSelect As New OleDbCommand()
        cmdSelect.Connection = baglanti.cnDatabaseLokalAyarlar
        cmdSelect.CommandTimeout = 60
        cmdSelect.CommandType = CommandType.Text

        cmdSelect.CommandText = "SELECT id, location FROM folders"

        Dim reader As OleDbDataReader = cmdSelect.ExecuteReader()
        While reader.Read = True

            If Not My.Computer.FileSystem.DirectoryExists(reader("location")) Then
                kayitSil_Klasor(reader("id"), False)
                Continue While
            End If

            ' Grows the result by one slot, as in start_watchers.
            ReDim Preserve liste(liste.Count)
            With liste(liste.Count - 1)
                .id = reader("id")
                .path = reader("location")
            End With

        End While

        reader.Close()

        Return liste

    End Function

    ''' <summary>
    ''' Rebuilds the grid from the database, sets the count label, and restarts monitoring if it is
    ''' running, so a change to the list takes effect immediately. This restart does not check
    ''' thread_count.
    ''' </summary>
    Private Sub kayitListele_Klasor()

        LabelKayitSayisi_Klasor.Visible = False

        Dim liste As veri_tipleri.structure_folder() = getFolderArray()

        dtKayitlar_Klasor.Clear()

        For Each oKayit As veri_tipleri.structure_folder In liste

            Dim row As DataRow

            row = dtKayitlar_Klasor.NewRow()

            row(0) = oKayit.id
            row(1) = oKayit.path

            dtKayitlar_Klasor.Rows.Add(row)

        Next

        ' For example, 1 row gives "1 Folder" and 3 rows give "3 Folders".
        LabelKayitSayisi_Klasor.Text = dtKayitlar_Klasor.Rows.Count & IIf(dtKayitlar_Klasor.Rows.Count = 1, " Folder", " Folders")
        LabelKayitSayisi_Klasor.Visible = True

        'if folders are changed, refresh watchers
        If watchers.Count > 0 Then
            stop_watchers()
            start_watchers()
        End If

    End Sub

    ''' <summary>
    ''' Deletes one folder row by id and relists. On failure it returns without relisting and shows
    ''' the error only when show_dialogs is True; getFolderArray passes False to stay silent.
    ''' </summary>
    Private Sub kayitSil_Klasor(ByVal kayit_id As Integer, Optional ByVal show_dialogs As Boolean = True)

        Try

            Dim cmdDelete As New OleDbCommand()
            cmdDelete.Connection = baglanti.cnDatabaseLokalAyarlar
            cmdDelete.CommandTimeout = 60
            cmdDelete.CommandType = CommandType.Text

            cmdDelete.CommandText = "DELETE FROM folders WHERE id = @id"

            cmdDelete.Parameters.Clear()
            ' OleDb binds parameters by position, so the name given here does not matter.
            cmdDelete.Parameters.AddWithValue("@id", kayit_id)

            cmdDelete.ExecuteNonQuery()

        Catch ex As Exception
            If show_dialogs Then
                MsgBox("An error has occured." & vbCrLf & ex.Message)
            End If
            Exit Sub
        End Try

        If show_dialogs Then
            MsgBox("Folder was deleted.")
        End If
        kayitListele_Klasor()

    End Sub

    ''' <summary>
    ''' Adds a folder only when no row has the exact same location text. The same command object is
    ''' reused for the count and the insert.
    ''' </summary>
    Private Sub kayitEkle_Klasor(ByVal folderPath As String)

        Try

            Dim cmdSelect As New OleDbCommand()
            cmdSelect.Connection = baglanti.cnDatabaseLokalAyarlar
            cmdSelect.CommandTimeout = 60
            cmdSelect.CommandType = CommandType.Text

            ' The "?" placeholder is filled by the single positional parameter added next.
            cmdSelect.CommandText = "SELECT COUNT(1) FROM folders WHERE location = ?"

            cmdSelect.Parameters.Clear()
            cmdSelect.Parameters.AddWithValue("@path", folderPath)

            Dim count As Integer = 0
            ' ExecuteScalar returns an Object, which is converted implicitly to Integer.
            count = cmdSelect.ExecuteScalar
            If count = 0 Then

                cmdSelect.CommandText = "INSERT INTO folders ( location) VALUES ( @path)"

                cmdSelect.Parameters.Clear()
                cmdSelect.Parameters.AddWithValue("@path", folderPath)

                cmdSelect.ExecuteNonQuery()

            Else
                MsgBox("Folder is already in the list.")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("An error has occured." & vbCrLf & ex.Message)
            Exit Sub
        End Try

        MsgBox("Folder was added.")
        kayitListele_Klasor()

    End Sub

    ''' <summary>
    ''' Takes the row of the first selected cell, reads the hidden id from column 0 and shows the
    ''' path from column 1 in the confirmation.
    ''' </summary>
    Private Sub btnSilKlasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSilKlasor.Click

        Dim kayit_id As Integer = 0

        If Me.DataGridView_Klasor.SelectedCells.Count > 0 Then
            kayit_id = Me.DataGridView_Klasor.Item(0, Me.DataGridView_Klasor.SelectedCells(0).RowIndex).Value
            Dim dResult As DialogResult = MsgBox("Do you want to remove the following folder?" & vbCrLf & Me.DataGridView_Klasor.Item(1, Me.DataGridView_Klasor.SelectedCells(0).RowIndex).Value, _
                 MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                 "Remove Folder")

            If dResult = System.Windows.Forms.DialogResult.Yes Then
                kayitSil_Klasor(kayit_id)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancelling the dialog adds nothing.
    ''' </summary>
    Private Sub btnEkleKlasor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkleKlasor.Click

        Dim klasoryolu As String = ""
        Dim dialog As New FolderBrowserDialog
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            klasoryolu = dialog.SelectedPath

            kayitEkle_Klasor(klasoryolu)

        End If

    End Sub

    Private Sub btnBaslat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaslat.Click

        start_watchers()

    End Sub

    ''' <summary>
    ''' Stopping is refused while any worker is still running.
    ''' </summary>
    Private Sub btnDurdur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDurdur.Click

        If thread_count > 0 Then
            MsgBox("Please wait until all threads are finished.")
            Exit Sub
        End If

        stop_watchers()

    End Sub

    ''' <summary>
    ''' Restores the hidden form from the tray.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick

        Me.Visible = True
        Me.WindowState = FormWindowState.Normal

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        Me.Visible = True
        Me.TabControl1.SelectedIndex = 0
        Me.WindowState = FormWindowState.Normal

    End Sub

    ''' <summary>
    ''' Refused while workers run. Otherwise it stops monitoring and sets app_can_be_closed before
    ''' Application.Exit, so FormClosing lets the form close.
    ''' </summary>
    Private Sub ÇıkışToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÇıkışToolStripMenuItem.Click

        If thread_count > 0 Then
            MsgBox("Please wait until all threads are finished.")
            Exit Sub
        End If

        stop_watchers()

        app_can_be_closed = True
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Minimizing queues Close, and FormClosing turns that into hiding to the tray. BeginInvoke
    ''' defers the call until the resize handling has finished.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize

        If Me.WindowState = FormWindowState.Minimized Then
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If

    End Sub

End Class
