''' <summary>A fresh folder under the system temp folder for one test.</summary>
Public Module TestDir
    Public Function Nuova() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "garvotor_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
