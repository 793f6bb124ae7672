''' <summary>
''' Writes the small files the tests open.
''' </summary>
Public Module TestFiles
    Public Function Write(ByVal name As String, ByVal content As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "FenlaRenTests")
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, name)
        System.IO.File.WriteAllText(file, content)
        Return file
    End Function
End Module
