Imports CloudFolderSync

Public Class MonitoringTests
    Inherits FormTest

    ''' <summary>
    ''' All three folders lie under Temp, so the base class's Dispose deletes them with it.
    ''' </summary>
    Private ReadOnly watched As String = Path.Combine(Temp, "watched")
    Private ReadOnly oneDrive As String = Path.Combine(Temp, "OneDrive")
    Private ReadOnly googleDrive As String = Path.Combine(Temp, "GoogleDrive")

    Public Sub New()
        ' watched holds one nested and one top-level file, so the copy is seen to recurse.
        Directory.CreateDirectory(Path.Combine(watched, "sub"))
        File.WriteAllText(Path.Combine(watched, "sub", "a.txt"), "a")
        File.WriteAllText(Path.Combine(watched, "b.txt"), "b")
        Directory.CreateDirectory(oneDrive)
        Directory.CreateDirectory(googleDrive)
    End Sub

    ''' <summary>Where a watched path stands in a sync folder: the sync folder plus the whole path.</summary>
    Private Shared Function Mirror(ByVal syncFolder As String, ByVal watchedPath As String) As String
        ' Plain concatenation, not Path.Combine, which would return the rooted watchedPath alone:
        ' "/tmp/x/OneDrive" & "/tmp/x/watched/b.txt" gives "/tmp/x/OneDrive/tmp/x/watched/b.txt".
        Return syncFolder & watchedPath
    End Function

    ''' <summary>Chooses the sync folders under Settings and adds the watched folder.</summary>
    Private Function Prepare(ByVal ParamArray syncFolders As String()) As frmMain
        Dim form = StartApp()
        ' Each path is queued before its click, since the timer answers the folder dialog by
        ' dequeuing.
        Folders.Enqueue(syncFolders(0))
        form.btnKlasorSecOneDrive.PerformClick()
        If syncFolders.Length > 1 Then
            Folders.Enqueue(syncFolders(1))
            form.btnKlasorSecGoogleDrive.PerformClick()
        End If
        form.TabControl1.SelectedIndex = 1
        Pump()
        Folders.Enqueue(watched)
        form.btnEkleKlasor.PerformClick()
        Return form
    End Function

    Private Shared Sub StartMonitoring(ByVal form As frmMain)
        form.btnBaslat.PerformClick()
        ' Pump waits up to ten seconds and never fails by itself; the callers' assertions do.
        Pump(Function() form.LabelKayitSayisi_Watcher.Text = "1 watcher is running...")
    End Sub

    <Fact>
    Public Sub StartMonitoringNeedsASyncFolderAndAFolder()
        Dim form = StartApp()
        ' With nothing chosen, start is refused. Once a sync folder is set the message changes, so
        ' sync folders are checked before the folder list.
        form.btnBaslat.PerformClick()
        Assert.Equal("Please select at least 1 sync folder.", Messages.Last())
        Assert.False(form.btnDurdur.Enabled)

        Folders.Enqueue(oneDrive)
        form.btnKlasorSecOneDrive.PerformClick()
        form.btnBaslat.PerformClick()
        Assert.Equal("Please define at least 1 folder.", Messages.Last())
        Assert.False(form.btnDurdur.Enabled)
    End Sub

    <Fact>
    Public Sub StartMonitoringCopiesTheWatchedFolderIntoEachSyncFolder()
        Dim form = Prepare(oneDrive, googleDrive)
        StartMonitoring(form)
        Assert.Equal("1 watcher is running...", form.LabelKayitSayisi_Watcher.Text)
        For Each syncFolder In {oneDrive, googleDrive}
            ' Each sync folder gets both the nested and the top-level file under the mirrored
            ' path.
            Assert.Equal("a", File.ReadAllText(Mirror(syncFolder, Path.Combine(watched, "sub", "a.txt"))))
            Assert.Equal("b", File.ReadAllText(Mirror(syncFolder, Path.Combine(watched, "b.txt"))))
        Next
        Assert.True(form.btnDurdur.Enabled)
        Assert.False(form.btnBaslat.Enabled)
    End Sub

    <Fact>
    Public Sub ChangesWhileMonitoringAreMirrored()
        Dim form = Prepare(oneDrive)
        StartMonitoring(form)
        Dim mirrored = Mirror(oneDrive, watched)

        ' skipped.tmp gets no wait of its own; its absence is checked at the end, after later
        ' events have been mirrored.
        File.WriteAllText(Path.Combine(watched, "skipped.tmp"), "t")
        ' Each file is written in one step, so that it raises one event.
        File.Create(Path.Combine(watched, "sub", "new.txt")).Close()
        Pump(Function() File.Exists(Path.Combine(mirrored, "sub", "new.txt")))
        ' FileMode.Open does not truncate, so one byte written over the one-byte "b" leaves "B".
        Using changed As New FileStream(Path.Combine(watched, "b.txt"), FileMode.Open)
            changed.WriteByte(AscW("B"c))
        End Using
        Pump(Function() File.ReadAllText(Path.Combine(mirrored, "b.txt")) = "B")
        ' Pump returns on timeout as well, so the content is asserted again.
        Assert.Equal("B", File.ReadAllText(Path.Combine(mirrored, "b.txt")))
        Directory.CreateDirectory(Path.Combine(watched, "newdir"))
        Pump(Function() Directory.Exists(Path.Combine(mirrored, "newdir")))
        ' mv renames in place, which raises Renamed.
        Process.Start("mv", Path.Combine(watched, "sub", "a.txt") & " " & Path.Combine(watched, "sub", "renamed.txt")).WaitForExit()
        Pump(Function() File.Exists(Path.Combine(mirrored, "sub", "renamed.txt")))
        File.Delete(Path.Combine(watched, "b.txt"))
        Pump(Function() Not File.Exists(Path.Combine(mirrored, "b.txt")))

        Assert.True(File.Exists(Path.Combine(mirrored, "sub", "new.txt")))
        Assert.True(Directory.Exists(Path.Combine(mirrored, "newdir")))
        Assert.Equal("a", File.ReadAllText(Path.Combine(mirrored, "sub", "renamed.txt")))
        Assert.False(File.Exists(Path.Combine(mirrored, "sub", "a.txt")))
        Assert.False(File.Exists(Path.Combine(mirrored, "b.txt")))
        Assert.False(File.Exists(Path.Combine(mirrored, "skipped.tmp")))
    End Sub

    <Fact>
    Public Sub ManyChangesAtOnceAreAllCountedOff()
        Dim form = Prepare(oneDrive, googleDrive)
        StartMonitoring(form)
        ' Files written together raise events on the watcher's threads while earlier copies finish.
        Parallel.For(0, 2000, Sub(i) File.WriteAllText(Path.Combine(watched, i & ".txt"), "x"))
        For Each syncFolder In {oneDrive, googleDrive}
            Pump(Function() Directory.GetFiles(Mirror(syncFolder, watched)).Length = 2001)
        Next
        ' The label must then read the idle watcher text, so all the event work has been counted
        ' off.
        Pump(Function() Not form.LabelKayitSayisi_Watcher.Text.Contains("thread"))

        Assert.Equal("1 watcher is running...", form.LabelKayitSayisi_Watcher.Text)
        form.btnDurdur.PerformClick()
        Assert.True(form.btnBaslat.Enabled)
    End Sub

    <Fact>
    Public Sub StopMonitoringEndsTheWatchers()
        Dim form = Prepare(oneDrive)
        StartMonitoring(form)
        ' Tab 0 holds the sync folder buttons. No folder is queued, since the click is expected to
        ' stop at the message box and leave the path unchanged.
        form.TabControl1.SelectedIndex = 0
        Pump()
        form.btnKlasorSecOneDrive.PerformClick()
        Assert.Equal("Please stop monitoring first.", Messages.Last())
        Assert.Equal(oneDrive, form.txtHedefKlasorOneDrive.Text)

        form.btnDurdur.PerformClick()
        Assert.False(form.LabelKayitSayisi_Watcher.Visible)
        File.WriteAllText(Path.Combine(watched, "later.txt"), "l")
        Pump(seconds:=1)
        ' Nothing is written to the mirror once monitoring has stopped, not even after a full
        ' second.
        Assert.False(File.Exists(Mirror(oneDrive, Path.Combine(watched, "later.txt"))))
    End Sub

    <Fact>
    Public Sub AFailedCopyIsLoggedOnlyWithLogErrorsSet()
        ' A file where the mirror folder belongs makes the first copy fail.
        Directory.CreateDirectory(Path.GetDirectoryName(Mirror(oneDrive, watched)))
        File.WriteAllText(Mirror(oneDrive, watched), "")
        Dim form = Prepare(oneDrive)
        StartMonitoring(form)
        ' With chkLogErrors unchecked, half a second passes and no log is written.
        Pump(seconds:=0.5)
        Assert.False(File.Exists(ErrorLog))

        form.btnDurdur.PerformClick()
        form.chkLogErrors.Checked = True
        StartMonitoring(form)
        Pump(Function() File.Exists(ErrorLog))
        ' The log holds one line, in which the text runs straight into the watched path with no
        ' separator.
        Assert.StartsWith("folder couldn't be copied" & watched, File.ReadAllLines(ErrorLog).Single())
    End Sub

    <Fact>
    Public Sub AutoStartMonitorsInTheTrayAndTheTrayMenuShowsTheSettings()
        ' The setting is stored by the first form; the next start begins monitoring and hides
        ' itself.
        Prepare(oneDrive).chkAutoStartWatchers.Checked = True

        Dim form = StartApp()
        Pump(Function() Not form.Visible)
        Assert.True(form.btnDurdur.Enabled)
        Assert.False(form.Visible)

        ' The first tray menu item shows the form on tab 0; closing it then only hides the form,
        ' which stays undisposed.
        form.ContextMenuStripNotifyArea.Items(0).PerformClick()
        Assert.True(form.Visible)
        Assert.Equal(0, form.TabControl1.SelectedIndex)
        form.Close()
        Assert.False(form.Visible)
        Assert.False(form.IsDisposed)
    End Sub

End Class
