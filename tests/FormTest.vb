Imports System.Reflection
Imports CloudFolderSync
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs frmMain as the program does, shown on the test's thread under Xvfb, from a first start:
''' empty tables, no Run value and no error log. Modal dialogs are answered by a timer.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    ''' <summary>The name the program gives its Run value: its product name.</summary>
    Protected Const RunValueName As String = "CloudFolderSync"
    Protected ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly ErrorLog As String = Path.Combine(dosya_konumlari.strPathAppDir, "error_log.txt")
    ''' <summary>The text of each message box, in the order shown. Each is answered with its first button.</summary>
    Protected ReadOnly Messages As New List(Of String)
    ''' <summary>What the next folder dialogs choose; Nothing cancels.</summary>
    Protected ReadOnly Folders As New Queue(Of String)
    Private ReadOnly answerer As New Timer With {.Interval = 50}
    Private ReadOnly started As New List(Of frmMain)
    ''' <summary>The user's own Run value, put back when the test ends.</summary>
    Private ReadOnly usersRunValue As Object

    Public Sub New()
        Directory.CreateDirectory(Temp)
        ' The program's connection makes the database on its first opening. The tables are then
        ' emptied beside it, through the SQLite file that the stand-in for the Jet provider keeps.
        If baglanti.cnDatabaseLokalAyarlar.State <> ConnectionState.Open Then baglanti.cnDatabaseLokalAyarlar.Open()
        Using database As New SqliteConnection("Data Source=" & Path.Combine(dosya_konumlari.strPathAppDir, "LokalAyarlar.mdb"))
            database.Open()
            Using cmdDelete As New SqliteCommand("DELETE FROM folders; DELETE FROM ayarlar", database)
                cmdDelete.ExecuteNonQuery()
            End Using
        End Using
        File.Delete(ErrorLog)
        My.Computer.Registry.CurrentUser.CreateSubKey(RunKey).Close()
        usersRunValue = RunValue()
        RunValue(delete:=True)
        AddHandler answerer.Tick, AddressOf Answer
        answerer.Start()
    End Sub

    Protected Function StartApp() As frmMain
        Dim form As New frmMain
        started.Add(form)
        form.Show()
        Pump()
        Return form
    End Function

    ''' <summary>The program's value in the Run key, or Nothing.</summary>
    Protected Shared Function RunValue(Optional delete As Boolean = False) As Object
        Using key = My.Computer.Registry.CurrentUser.OpenSubKey(RunKey, True)
            If delete Then key.DeleteValue(RunValueName, False)
            Return key.GetValue(RunValueName)
        End Using
    End Function

    ''' <summary>Keeps messages flowing, for the given time or until the condition holds.</summary>
    Protected Shared Sub Pump(Optional until As Func(Of Boolean) = Nothing, Optional seconds As Double = 0.3)
        Dim deadline = DateTime.Now.AddSeconds(If(until Is Nothing, seconds, 10))
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until (until IsNot Nothing AndAlso until()) OrElse DateTime.Now > deadline
    End Sub

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim info = target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        Return info?.GetValue(target)
    End Function

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(d) d.Modal).ToArray()
            Dim text = Field(dialog, "msgbox_text")
            If text IsNot Nothing Then
                Messages.Add(text)
                DirectCast(Field(dialog, "buttons"), Button())(0).PerformClick()
            Else
                Dim folder = Folders.Dequeue()
                If folder Is Nothing Then
                    dialog.DialogResult = DialogResult.Cancel
                Else
                    DirectCast(Field(dialog, "owner"), FolderBrowserDialog).SelectedPath = folder
                    dialog.DialogResult = DialogResult.OK
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In started
            If form.btnDurdur.Enabled Then
                form.Show()
                Pump(Function() Not form.LabelKayitSayisi_Watcher.Text.Contains("thread"))
                form.btnDurdur.PerformClick()
            End If
            form.Dispose()
        Next
        answerer.Dispose()
        RunValue(delete:=True)
        If usersRunValue IsNot Nothing Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & RunKey, RunValueName, usersRunValue)
        Directory.Delete(Temp, True)
    End Sub

End Class
