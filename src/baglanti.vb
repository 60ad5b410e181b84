Imports System.Data.OleDb

Public Module baglanti

    ''' <summary>
    ''' The local settings database, a Jet (Access) file in the program's folder. frmMain's Load
    ''' opens it.
    ''' </summary>
    Public cnDatabaseLokalAyarlar As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(dosya_konumlari.strPathAppDir, "LokalAyarlar.mdb"))

End Module
