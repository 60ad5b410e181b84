Imports CloudFolderSync

Public Class FoldersTests
    Inherits FormTest

    ''' <summary>
    ''' Switches to the folders tab and pumps so the switch settles, then queues the path that the
    ''' dialog timer gives the folder dialog the add button opens; returns the text of the last
    ''' message box.
    ''' </summary>
    Private Function AddFolder(ByVal form As frmMain, ByVal folder As String) As String
        form.TabControl1.SelectedIndex = 1
        Pump()
        Folders.Enqueue(folder)
        form.btnEkleKlasor.PerformClick()
        Return Messages.Last()
    End Function

    <Fact>
    Public Sub AddingAFolderStoresAndListsItOnce()
        Dim form = StartApp()
        Assert.Equal("Folder was added.", AddFolder(form, Temp))
        Assert.Equal("1 Folder", form.LabelKayitSayisi_Klasor.Text)
        Assert.Equal(Temp, form.DataGridView_Klasor.Item(1, 0).Value)

        ' Adding the same path again is refused, and the grid keeps its one row.
        Assert.Equal("Folder is already in the list.", AddFolder(form, Temp))
        Assert.Equal(1, form.DataGridView_Klasor.Rows.Count)

        ' A second form reads the list afresh, so its count shows the row was stored.
        Dim second = StartApp()
        Assert.Equal("1 Folder", second.LabelKayitSayisi_Klasor.Text)
    End Sub

    <Fact>
    Public Sub RemovingAFolderDeletesIt()
        Dim form = StartApp()
        AddFolder(form, Temp)
        form.DataGridView_Klasor.Rows(0).Selected = True
        form.btnSilKlasor.PerformClick()
        ' Messages(0) is the add result; the confirmation is answered with its first button, so
        ' the delete goes ahead.
        Assert.StartsWith("Do you want to remove the following folder?", Messages(1))
        Assert.Equal("Folder was deleted.", Messages(2))
        Assert.Equal("0 Folders", form.LabelKayitSayisi_Klasor.Text)
        Assert.Equal("0 Folders", StartApp().LabelKayitSayisi_Klasor.Text)
    End Sub

    <Fact>
    Public Sub AFolderGoneFromDiskIsDroppedWhenTheListIsRead()
        ' gone exists only while it is added; once it is deleted from disk, a fresh start lists
        ' just Temp.
        Dim gone = Directory.CreateDirectory(Path.Combine(Temp, "gone")).FullName
        AddFolder(StartApp(), Temp)
        AddFolder(StartApp(), gone)
        Directory.Delete(gone)

        Dim form = StartApp()
        Assert.Equal("1 Folder", form.LabelKayitSayisi_Klasor.Text)
        Assert.Equal(Temp, form.DataGridView_Klasor.Item(1, 0).Value)
    End Sub

End Class
