Imports System.Data.OleDb

''' <summary>
''' Settings kept by name in the ayarlar table of the local settings database.
''' </summary>
Public Module LokalAyarlar

    ''' <summary>
    ''' Returns the stored value, or varsayilan where the name has none.
    ''' </summary>
    Public Function OzellikDegerGetir(ByVal ozellik As String, ByVal varsayilan As String) As String

        Dim cmdSelect As New OleDbCommand()
        cmdSelect.Connection = baglanti.cnDatabaseLokalAyarlar
        cmdSelect.CommandTimeout = 60
        cmdSelect.CommandType = CommandType.Text

        cmdSelect.CommandText = "SELECT deger FROM ayarlar WHERE ozellik = ?"

        cmdSelect.Parameters.Clear()
        cmdSelect.Parameters.AddWithValue("@ozellik", ozellik)

        Dim deger As Object = cmdSelect.ExecuteScalar
        If deger Is Nothing OrElse IsDBNull(deger) Then
            Return varsayilan
        End If

        Return deger

    End Function

    ''' <summary>
    ''' Stores the value under the name, replacing a stored one.
    ''' </summary>
    Public Sub OzellikDegerKaydet(ByVal ozellik As String, ByVal deger As String)

        Dim cmdKaydet As New OleDbCommand()
        cmdKaydet.Connection = baglanti.cnDatabaseLokalAyarlar
        cmdKaydet.CommandTimeout = 60
        cmdKaydet.CommandType = CommandType.Text

        cmdKaydet.CommandText = "DELETE FROM ayarlar WHERE ozellik = ?"

        cmdKaydet.Parameters.Clear()
        cmdKaydet.Parameters.AddWithValue("@ozellik", ozellik)

        cmdKaydet.ExecuteNonQuery()

        cmdKaydet.CommandText = "INSERT INTO ayarlar ( ozellik, deger) VALUES ( ?, ?)"

        cmdKaydet.Parameters.Clear()
        cmdKaydet.Parameters.AddWithValue("@ozellik", ozellik)
        cmdKaydet.Parameters.AddWithValue("@deger", deger)

        cmdKaydet.ExecuteNonQuery()

    End Sub

End Module
