Public Module dosya_konumlari

    ''' <summary>
    ''' The program's own folder. error_log.txt and the local settings database lie here.
    ''' </summary>
    Public strPathAppDir As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)

End Module
