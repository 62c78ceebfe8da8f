''' <summary>
''' Build step: for each folder firmware/NAME holding NAME.map and NAME.s19, writes
''' Firmware/NAME/NAME.cry under the program's output folder through MapSrec.CreaCryptMapSrec.
''' Arguments: the firmware sources folder, the destination Firmware folder.
''' </summary>
Module MakeCry
    Function Main(ByVal args() As String) As Integer
        For Each sorgente As String In Directory.GetDirectories(args(0))
            Dim nome As String = Path.GetFileName(sorgente)
            Dim destinazione As String = Path.Combine(args(1), nome)
            Directory.CreateDirectory(destinazione)
            If Not New GarvoTor.MapSrec().CreaCryptMapSrec(Path.Combine(destinazione, nome & ".cry"), Path.Combine(sorgente, nome & ".map"), Path.Combine(sorgente, nome & ".s19")) Then
                Console.Error.WriteLine("MakeCry: " & nome & " not written")
                Return 1
            End If
            Console.WriteLine("MakeCry: " & Path.Combine(destinazione, nome & ".cry"))
        Next
        Return 0
    End Function
End Module
