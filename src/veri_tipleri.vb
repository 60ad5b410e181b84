Public Module veri_tipleri

    ''' <summary>
    ''' One row of the folders table: a folder to watch.
    ''' </summary>
    Public Structure structure_folder
        Public id As Integer
        Public path As String
    End Structure

    ''' <summary>
    ''' What a worker thread gets: the event it mirrors, or the folder it copies, and one sync
    ''' folder.
    ''' </summary>
    Public Structure structure_parameters
        Public file_system_event_args As IO.FileSystemEventArgs
        Public renamed_event_args As IO.RenamedEventArgs
        Public sync_folder_path As String
        Public event_key As String
        Public folder_path As String
    End Structure

End Module
