Imports CloudFolderSync

Public Class SettingsTests
    Inherits FormTest

    <Fact>
    Public Sub FirstStartStoresTheDefaultsAndTheNextStartShowsTheStoredValues()
        Dim form = StartApp()
        ' The tab titles, in order.
        Assert.Equal({"Settings", "Folders to Watch", "About"}, form.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        ' The default is "", so "True" and "False" prove that the first start stored both values.
        Assert.Equal("True", LokalAyarlar.OzellikDegerGetir("chkAutoLaunch", ""))
        Assert.Equal("False", LokalAyarlar.OzellikDegerGetir("chkAutoStartWatchers", ""))
        Assert.Empty(Messages)

        ' Checking the box stores the value at once.
        form.chkLogErrors.Checked = True
        Assert.Equal("True", LokalAyarlar.OzellikDegerGetir("chkLogErrors", ""))

        ' A second form loads the stored values into its check boxes.
        Dim second = StartApp()
        Assert.True(second.chkLogErrors.Checked)
        Assert.True(second.chkAutoLaunch.Checked)
        Assert.False(second.chkAutoStartWatchers.Checked)
    End Sub

    <Fact>
    Public Sub AutoLaunchWritesAndRemovesTheRunValue()
        Dim form = StartApp()
        ' Auto-launch defaults to on, so the first start writes the executable path as the Run
        ' value; unchecking removes it and stores "False".
        Assert.Equal(Application.ExecutablePath, RunValue())

        form.chkAutoLaunch.Checked = False
        Assert.Null(RunValue())
        Assert.Equal("False", LokalAyarlar.OzellikDegerGetir("chkAutoLaunch", ""))

        form.chkAutoLaunch.Checked = True
        Assert.Equal(Application.ExecutablePath, RunValue())
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub AutoLaunchEndsUncheckedWhereTheRunKeyCantBeOpened()
        ' Mono keeps the registry as folders under HOME; moving the Run key's folder away makes it
        ' fail to open. Finally moves it back for Dispose.
        Dim runDir = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".mono/registry/CurrentUser/software/microsoft/windows/currentversion/run")
        Directory.Move(runDir, runDir & ".away")
        Try
            Dim form = StartApp()
            ' A single message is shown, and the box ends unchecked with "False" stored.
            Assert.StartsWith("Can't set registry key.", Messages.Single())
            Assert.False(form.chkAutoLaunch.Checked)
            Assert.Equal("False", LokalAyarlar.OzellikDegerGetir("chkAutoLaunch", ""))
        Finally
            Directory.Move(runDir & ".away", runDir)
        End Try
    End Sub

    <Fact>
    Public Sub BrowseCancelledClearsTheSyncFolder()
        Dim form = StartApp()
        Folders.Enqueue(Temp)
        form.btnKlasorSecOneDrive.PerformClick()
        Assert.Equal(Temp, form.txtHedefKlasorOneDrive.Text)
        ' The chosen path is shown and stored under SyncFolderOneDrive.
        Assert.Equal(Temp, LokalAyarlar.OzellikDegerGetir("SyncFolderOneDrive", Nothing))

        Folders.Enqueue(Nothing)
        form.btnKlasorSecOneDrive.PerformClick()
        Assert.Equal("", form.txtHedefKlasorOneDrive.Text)
        ' With Nothing as the default, "" means an empty value was stored, not that the name is
        ' missing.
        Assert.Equal("", LokalAyarlar.OzellikDegerGetir("SyncFolderOneDrive", Nothing))
    End Sub

End Class
