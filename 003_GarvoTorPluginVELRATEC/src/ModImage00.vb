''' <summary>
''' Reads the width and height of a GIF image from its logical screen descriptor. GetImageHeight and
''' GetImageWidth each open the file again through ReadScreenDiscriptor and return one field. A
''' failed read leaves the descriptor zeroed, so they return 0.
''' </summary>
Module ModImage00

    ''' <summary>
    ''' Field order and sizes match the 7-byte GIF logical screen descriptor, because FileGet fills
    ''' a structure's fields in declaration order.
    ''' </summary>
    Public Structure LOGICAL_SCREEN_DISCRIPTOR
        Public iLogicalScreenWidth As Short
        Public iLogicalScreenHeight As Short
        Public bPackedFields As Byte
        Public bBackGroundColorIndex As Byte
        Public bPixelAspectRatio As Byte
    End Structure


    Private Sub ReadScreenDiscriptor(ByRef sPath As String, ByRef LSD As LOGICAL_SCREEN_DISCRIPTOR)

        Dim iFile As Integer = FreeFile()

        Try
            ' Binary positions start at 1, so seeking to 7 skips the 6-byte GIF signature.
            FileOpen(iFile, sPath, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            'Position to the Start of the LSD (Logical Screen Discrpter)
            Seek(iFile, 7)

            'Now fill the screen discriptor
            FileGet(iFile, LSD)

            'Close the file
            FileClose(iFile)
        Catch
            ' Closing after a failure may itself throw, so that error is ignored and LSD keeps its
            ' prior values.
            Try
                'Close the file
                FileClose(iFile)
            Catch

            End Try
        End Try


    End Sub

    'restituisce l'altezza
    Public Function GetImageHeight(ByRef sPath As String) As Long
        On Error GoTo errore
        Dim LSD As LOGICAL_SCREEN_DISCRIPTOR

        ReadScreenDiscriptor(sPath, LSD)
        GetImageHeight = LSD.iLogicalScreenHeight
errore:
    End Function


    'restituisce la base
    Public Function GetImageWidth(ByRef sPath As String) As Long
        On Error GoTo errore
        Dim LSD As LOGICAL_SCREEN_DISCRIPTOR

        ReadScreenDiscriptor(sPath, LSD)
        GetImageWidth = LSD.iLogicalScreenWidth
errore:
    End Function

End Module
'------------------ Fine Modulo ModImage -------------------------------
'-----------------------------------------------------------------------
