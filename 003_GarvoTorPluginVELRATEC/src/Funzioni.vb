' Bit and byte helpers in two modules. Binary turns a Long into binary text and back, shifts
' numbers and binary strings, and tests, sets or clears single bits through powers of two.
' ScriviBitStringa and LeggiBitStringa build on ShBitR, ShBitL, SetBit, UnSetBit and ReadBit to
' write and read bit fields packed most-significant-bit first into the characters of a string.
' Conversioni splits integers into big-endian bytes, rebuilds them, and maps a 4-byte address to a
' 4-character string and back. Many failures go to ControllaErrori with the routine's name, while
' some re-raise Err with a specific number and message.
Imports System.Resources

Module Binary
    ''' <summary>
    ''' Table name passed to LeggiStr to fetch the message text shown by the two bit-string
    ''' routines.
    ''' </summary>
    Const nometabpag As String = "PagErrori"
    Public Function Bin(ByVal dec As Long) As String
        Dim strBin As String
        Dim nBit As Long
        Dim tmpVal As Long
        tmpVal = dec
        Try


            ' Counts whole bytes by dividing by 256 until nothing is left, so the output width is
            ' a multiple of 8: 300 needs two passes and gives 16 digits, "0000000100101100", and 0
            ' still gives eight zeros.
            Do
                tmpVal = tmpVal \ (2 ^ 8)
                nBit += 8
            Loop Until tmpVal < 1

            ' Turns the width into the index of the highest bit to print.
            nBit -= 1

            Do Until nBit < 0
                ' Find biggest Power of 2 in dec:
                If nBit = 31 Then
                    strBin = strBin & "0"
                Else
                    If dec And 2 ^ nBit Then
                        dec = dec - 2 ^ nBit
                        strBin = strBin & "1"
                    Else
                        strBin = strBin & "0"
                    End If
                End If
                nBit -= 1
            Loop
        Catch
            ControllaErrori("Function Bin of Module Binary")

        End Try
        Bin = strBin
    End Function
    Public Function ShBitL(ByVal l As Long, ByVal nBits As Integer) As Long

        Try
            If nBits > 0 Then
                ' A product that cannot be converted back to Long raises error 6, which is
                ' re-raised to the caller with its own message; any other error goes to
                ' ControllaErrori.
                ShBitL = l * 2 ^ nBits
            Else
                ShBitL = l
            End If
        Catch
            If Err.Number = 6 Then

                Err.Raise(6, , "Overflow: Binary result of function ShBitL() is over 32 bits.")

            Else
                ControllaErrori("Function ShBitL of Module Binary")

            End If
        End Try

    End Function
    Public Function ShBitR(ByVal l As Long, ByVal nBits As Integer) As Long
        Dim Factor As Long
        Try
            If nBits > 0 Then
                ' Integer division by 2^nBits, so 13 shifted right by 2 gives 3; zero or negative
                ' nBits return l unchanged.
                Factor = 2 ^ nBits
                ShBitR = l \ Factor
            Else
                ShBitR = l
            End If
        Catch
            ControllaErrori("Function ShBitR of Module Binary")

        End Try
    End Function

    Public Function BinToDec(ByVal Binary As String) As Long
        Dim BitToInteger As Byte
        Dim cipher As Byte
        Dim LenBinary As Byte, ndx As Byte
        Dim res As Long

        LenBinary = Len(Binary)
        ndx = LenBinary

        Try
            While (ndx > 0)
                ' ndx counts down while the read position moves right, so the leftmost character
                ' gets weight 2^(len-1): "101" adds 4 and then 1, giving 5. Each character is
                ' converted to a Byte, so a non-digit fails the conversion, and digits 2 to 9
                ' reach the Err.Raise(13) branch.
                BitToInteger = Mid(Binary, LenBinary - ndx + 1, 1)

                If BitToInteger = 1 Then
                    res = res + 2 ^ (ndx - 1)
                ElseIf BitToInteger <> 0 Then
                    Err.Raise(13)
                End If
                ndx = ndx - 1
            End While
        Catch
            ' Overflow (6) and bad-digit (13) errors are re-raised to the caller with specific
            ' messages, and only other errors are logged.
            Select Case Err.Number
                Case 6
                    Err.Raise(6, , "Overflow: Binary in function BinToDec(Binary) can have at maximum 32 digits (bits).")

                Case 13
                    Err.Raise(13, , "Binary in function BinToDec(Binary) is not a positive Bynary-Value.")

                Case Else
                    ControllaErrori("Function BinToDec of Module Binary")

            End Select
        End Try
        BinToDec = res
    End Function
    Public Function BitFlag(ByVal dec As Long, ByVal Bit As Long) As Boolean
        Dim MsbBit As Long
        ' Bit 31 is never tested and always returns False; other bits return True only when set in
        ' dec.
        If Bit <> 31 Then
            Try
                If dec And 2 ^ Bit Then BitFlag = True

            Catch
                ControllaErrori("Function BitFlag of Module Binary")

            End Try
        End If
    End Function
    Public Function SetBit(ByRef dec As Long, ByVal Bit As Integer) As Boolean
        Try
            ' The bit is added only when it is clear, so dec changes by exactly 2^Bit and True
            ' means it changed; an already set bit leaves dec alone and returns False.
            If (dec And 2 ^ Bit) = 0 Then
                dec = dec + 2 ^ Bit
                SetBit = True
            End If
        Catch
            Err.Raise(6, , "SetBit: Cannot set bit " & CStr(Bit) & ": bit out of range!")

        End Try
    End Function
    Public Function UnSetBit(ByRef dec As Long, ByVal Bit As Integer) As Boolean
        Try
            ' Mirrors SetBit: the bit is subtracted only when set, and True reports a change.
            If (dec And 2 ^ Bit) Then
                dec = dec - 2 ^ Bit
                UnSetBit = True
            End If
        Catch
            Err.Raise(6, , "SetBit: Cannot set bit " & CStr(Bit) & ": bit out of range!")

        End Try
    End Function
    Public Function ReadBit(ByRef dec As Long, ByVal Bit As Integer) As Boolean

        Try
            ' dec is passed ByRef but only read.
            If (dec And 2 ^ Bit) = 0 Then
                ReadBit = False
            Else
                ReadBit = True
            End If
        Catch
            Err.Raise(6, , "SetBit: Cannot set bit " & CStr(Bit) & ": bit out of range!")

        End Try

    End Function

    Public Function ShiftBitL(ByVal strBin As String, ByVal nBits As Integer) As String
        Dim strBinTemp As String
        Dim strBinTemp2 As String
        Dim indx As Integer

        Try
            ' Works on binary text. Without a separator, "0011" shifted by 2 gives "1100"; when
            ' the whole text is no longer than nBits, the result is all zeros of the same length.
            If nBits > 0 Then
                If Len(strBin) > nBits Then
                    ' With a "." separator, the first nBits fraction digits move into the integer
                    ' part and the fraction is padded with zeros: "1.0110" shifted by 2 yields
                    ' "101.100000". A "," separator is handled the same way, but the output always
                    ' uses ".".
                    indx = InStr(1, strBin, ".")
                    If indx <> 0 Then
                        strBinTemp2 = Left(strBin, indx - 1)
                        strBinTemp = Right(strBin, Len(strBin) - indx)
                        strBinTemp2 = strBinTemp2 & Left(strBinTemp, nBits)
                        strBinTemp = Right(strBinTemp & StrDup(nBits, "0"), Len(strBinTemp & StrDup(nBits, "0")) - nBits) & StrDup(nBits, "0")

                        ShiftBitL = strBinTemp2 & "." & strBinTemp
                    Else
                        indx = InStr(1, strBin, ",")
                        If indx <> 0 Then
                            strBinTemp2 = Left(strBin, indx - 1)
                            strBinTemp = Right(strBin, Len(strBin) - indx)
                            strBinTemp2 = strBinTemp2 & Left(strBinTemp, nBits)
                            strBinTemp = Right(strBinTemp & StrDup(nBits, "0"), Len(strBinTemp & StrDup(nBits, "0")) - nBits) & StrDup(nBits, "0")

                            ShiftBitL = strBinTemp2 & "." & strBinTemp
                        Else
                            ShiftBitL = Right(strBin, Len(strBin) - nBits) & StrDup(nBits, "0")
                        End If
                    End If
                Else
                    ShiftBitL = StrDup(Len(strBin), "0")
                End If
            Else
                ShiftBitL = strBin
            End If
        Catch
            ControllaErrori("Function ShiftBitL of Module Binary")

        End Try
    End Function
    Public Function ShiftBitR(ByVal strBin As String, ByVal nBits As Integer) As String
        Dim strBinTemp As String
        Dim strBinTemp2 As String
        Dim indx As Integer

        Try
            ' Without a separator, "1100" shifted by 2 gives "0011"; the length test counts any
            ' separator as a character.
            If nBits > 0 Then
                If Len(strBin) > nBits Then
                    ' With a separator, the last nBits integer digits move to the front of the
                    ' fraction and the integer part gains leading zeros: "101.1" shifted by 2
                    ' yields "00001.011".
                    indx = InStr(1, strBin, ".")
                    If indx <> 0 Then
                        strBinTemp2 = Left(strBin, indx - 1)
                        strBinTemp = Right(strBin, Len(strBin) - indx)
                        strBinTemp = Right(StrDup(nBits, "0") & strBinTemp2, nBits) & strBinTemp
                        strBinTemp2 = StrDup(nBits, "0") & Left(StrDup(nBits, "0") & strBinTemp2, Len(StrDup(nBits, "0") & strBinTemp2) - nBits)

                        ShiftBitR = strBinTemp2 & "." & strBinTemp
                    Else
                        indx = InStr(1, strBin, ",")
                        If indx <> 0 Then
                            strBinTemp2 = Left(strBin, indx - 1)
                            strBinTemp = Right(strBin, Len(strBin) - indx)
                            strBinTemp = Right(StrDup(nBits, "0") & strBinTemp2, nBits) & strBinTemp
                            strBinTemp2 = StrDup(nBits, "0") & Left(StrDup(nBits, "0") & strBinTemp2, Len(StrDup(nBits, "0") & strBinTemp2) - nBits)

                            ShiftBitR = strBinTemp2 & "." & strBinTemp
                        Else
                            ShiftBitR = StrDup(nBits, "0") & Left(strBin, Len(strBin) - nBits)
                        End If
                    End If
                Else
                    ShiftBitR = StrDup(Len(strBin), "0")
                End If
            Else
                ShiftBitR = strBin
            End If
        Catch
            ControllaErrori("Function ShiftBitR of Module Binary")

        End Try

    End Function
    Public Function notBin(ByVal strBin As String) As String
        Dim Z As Integer
        Dim strRet As String = ""
        Try
            For Z = 1 To Len(strBin)
                ' Each character goes through CDbl, so a zero becomes 1 and any other digit
                ' becomes 0, while a non-numeric character such as a separator raises and is sent
                ' to ControllaErrori.
                strRet = strRet & IIf(CDbl(Mid(strBin, Z, 1)) = 0, 1, 0)

            Next

            notBin = strRet
        Catch
            ControllaErrori("Function notBin of Module Binary")

        End Try
    End Function
    Public Sub ScriviBitStringa(ByRef stringa As String, ByVal StartBit As Long, ByVal SizeBits As Long, ByVal WriteVal As Long)
        Dim intCar As Long, valCar As Long, valBit As Long
        Dim cnt As Long, indx As Long
        Dim acc As Byte
        Dim charStream As Long
        Dim nomeFile As String
        Dim messaggio As String

        ' Fields of zero or more than 24 bits are refused with a message and nothing is written.
        If (SizeBits = 0 Or SizeBits > 24) Then
            messaggio = LeggiStr(80, nometabpag)
            MessageBox.Show(messaggio, "", MessageBoxButtons.OK)

            Return
        End If
        Try
            For cnt = 0 To SizeBits - 1
                ' Takes the field's bits from the most significant one down: cnt 0 picks bit
                ' SizeBits-1 of WriteVal.
                valBit = ShBitR(WriteVal, (SizeBits - cnt - 1))
                acc = valBit And 1

                ' Bit position 0 is the top bit of the first character, giving a 1-based character
                ' index for Mid. A string too short for the field makes Asc fail, and bits written
                ' before that point stay changed.
                charStream = Int((StartBit + cnt) / 8) + 1
                valCar = Asc(Mid(stringa, charStream, 1))

                ' Example: StartBit 10, SizeBits 4, WriteVal 5 (0101) all land in character 2,
                ' setting its bits 5, 4, 3 and 2 to 0, 1, 0 and 1.
                indx = 7 - ((StartBit + cnt) Mod 8)

                If acc Then
                    SetBit(valCar, indx)
                Else
                    UnSetBit(valCar, indx)
                End If
                ' The Mid statement replaces the character in place, which is why stringa is
                ' ByRef.
                Mid(stringa, charStream, 1) = Chr(valCar)
            Next
        Catch
            ControllaErrori("Sub ScriviBitStringa of Module Binary")
        End Try
    End Sub
    Public Function LeggiBitStringa(ByRef stringa As String, ByVal StartBit As Long, ByVal SizeBits As Long) As Long
        Dim charStream As Long, bitVal As Integer
        Dim valCar As Long, cnt As Integer, indx As Byte, reVal As Long
        Dim messaggio As String


        ' Only oversize fields are refused; SizeBits of zero or less skips the loop and returns 0.
        If (SizeBits > 24) Then

            messaggio = LeggiStr(81, nometabpag)
            MessageBox.Show(messaggio, "", MessageBoxButtons.OK)

            Return 0
        End If
        reVal = 0
        Try
            For cnt = 0 To SizeBits - 1
                charStream = Int((StartBit + cnt) / 8) + 1
                valCar = Asc(Mid(stringa, charStream, 1))

                indx = 7 - ((StartBit + cnt) Mod 8)
                ' Shifts the result left before adding each bit, so the first bit read ends as the
                ' most significant, mirroring ScriviBitStringa: reading StartBit 10, SizeBits 4
                ' after the example write returns 5.
                reVal = ShBitL(reVal, 1)

                If ReadBit(valCar, indx) Then reVal = reVal Or 1
            Next
            LeggiBitStringa = reVal
        Catch
            ControllaErrori("Function LeggiBitStringa of Module Binary")
        End Try
    End Function



End Module

Module Conversioni
    ' Converte da Short a 2 Byte MSB LSB
    Public Sub ConvertishortinByte(ByVal sh As Integer, ByRef Msb As Byte, ByRef Lsb As Byte)
        Try
            ' Big-endian split: 4660 gives Msb 18 and Lsb 52. A negative sh gives a negative
            ' remainder that cannot fit a Byte, so the error goes to ControllaErrori.
            Msb = sh \ 256 Mod 256
            Lsb = sh Mod 256
        Catch
            ControllaErrori("Sub ConvertishortinByte of Module Conversioni")
        End Try
    End Sub
    ' Converte da Long a 4 Byte (Msb , Mcenter , Lcenter , Lsb)
    Public Sub ConvertiLonginByte(ByVal lungo As Long, ByRef Msb As Byte, ByRef Mcenter As Byte, ByRef Lcenter As Byte, ByRef Lsb As Byte)
        Try
            ' 16909060 splits into 1, 2, 3 and 4 from the most significant byte down.
            Msb = lungo \ 16777216 Mod 256
            Mcenter = lungo \ 65536 Mod 256
            Lcenter = lungo \ 256 Mod 256
            Lsb = lungo Mod 256
        Catch
            ControllaErrori("Sub ConvertiLonginByte of Module Conversioni")
        End Try
    End Sub
    ' Converte Indirizzo Long in stringa a 4 Byte
    Public Function ConvertiAddrInStr(ByVal addr As Long) As String
        Dim Indx As String
        Try
            ' Same big-endian order as ConvertiLonginByte, one character per byte;
            ' ConvertiStringInAddrLong reverses it.
            Indx = Chr(addr >> 24 And 255)
            Indx = Indx & Chr(addr >> 16 And 255)
            Indx = Indx & Chr(addr >> 8 And 255)
            Indx = Indx & Chr(addr And 255)

            ConvertiAddrInStr = Indx
        Catch
            ControllaErrori("Function ConvertiAddrInStr of Module Conversioni")
        End Try
    End Function
    ' Converte 4 Bytes in un Long
    Public Sub Converti4ByteinLong(ByRef lungo As Long, ByRef Msb As Byte, ByRef Mcenter As Byte, ByRef Lcenter As Byte, ByRef Lsb As Byte)
        Try
            ' Converting Msb to Long first keeps the largest term from being computed in a
            ' narrower type; bytes 1, 2, 3 and 4 rebuild 16909060.
            lungo = CLng(Msb) * 16777216
            lungo = lungo + (Mcenter * 65536)
            lungo = lungo + (Lcenter * 256)
            lungo = lungo + Lsb
        Catch
            ControllaErrori("Sub Converti4ByteinLong of Module Convewrsioni")
        End Try
    End Sub
    ' Converte 2 Bytes in short
    Public Sub Converti2ByteinShort(ByRef sh As Integer, ByRef Msb As Byte, ByRef Lsb As Byte)
        Try
            ' Result is Msb*256+Lsb, from 0 to 65535.
            sh = Msb * 256
            sh = sh + Lsb
        Catch
            ControllaErrori("Sub Converti2ByteinShort of Module Conversioni")

        End Try
    End Sub
    ' Converte Indirizzo in stringa in Long di 4 Byte
    Public Function ConvertiStringInAddrLong(ByVal stringa As String) As Long
        Dim i As Long, conversione As Long

        conversione = 0
        Try
            For i = 1 To 4
                ' Shifts the total by one byte before adding each character code, reading only the
                ' first four characters; a shorter string makes Asc fail and the function returns
                ' the default 0.
                conversione = conversione << 8
                conversione = conversione + Asc(Mid(stringa, i, 1))
            Next
            ConvertiStringInAddrLong = conversione
        Catch
            ControllaErrori("Function ConvertiStringInAddrLong of Module Conversioni")
        End Try
    End Function
End Module
