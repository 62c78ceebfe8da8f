Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports GarvoTor.Plugin_NORTALIO.ClsTimeSlot
Imports GarvoTor.Plugin_NORTALIO.ModuloTime
Imports GarvoTor.Plugin_NORTALIO.ModuloDiagnosi
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

''' <summary>
''' Holds the stored text messages; a slot equal to SMSSTART counts as not set.
''' </summary>
Public Class StrSMS
    Public SMS As ClsCollectionObject
    '****************************
    Private Const SMSSTART As String = ""
    '****************************
    Public Sub New()
        ' The collection must exist before Clearall, which works on it.
        SMS = New ClsCollectionObject 'creo l'oggetto della classe
        Clearall(    )
    End Sub
    Public Sub Clearall()
        Try

            SMS.Clear(    )
        Catch
            Program.ControllaErrori("Sub Clearall of Class StrSMS")
        End Try
    End Sub
    '****************************'
    Public Sub inizializza(ByVal NumeroMax As Long)
        Try

            Dim k As Long

            Clearall(    )
            ' A NumeroMax of zero or less leaves the collection empty.
            For k = 0 To NumeroMax - 1
                SMS.Add(SMSSTART)
            Next k

        Catch
            Program.ControllaErrori("Sub inizializza of Class StrSMS")
        End Try
    End Sub
    Public Function SalvaLeggiDBSMS(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean
        Dim riga1 As DataTable
        Dim i As Long
        Dim K1 As Long
        Dim NumRig1 As Long
        Dim riga2 As DataRow

        Try

            If scrivi = True Then
                ' The table is recreated, so any earlier rows are dropped before saving.
                riga1 = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Int32), riga1)
                ClsConf.AggiungiCampo("SMS", GetType(String), riga1)
            Else
                riga1 = ds.Tables(nometabella)
            End If

            If scrivi = False Then
                ' A missing table counts as success and leaves the current messages unchanged.
                If IsNothing(riga1) Then
                    'tabella non trovata
                    SalvaLeggiDBSMS = True
                    Exit Function
                Else
                    K1 = riga1.Rows.Count - 1
                End If
            Else
                ' Saving always writes exactly 15 rows with IDs 0 to 14, so SMS must hold at least
                ' 15 items.
                K1 = 14 '15 sono gli SMS max 0-14
            End If

            For NumRig1 = 0 To K1

                If scrivi = True Then
                    riga2 = riga1.NewRow

                    riga2("ID") = NumRig1 ' memorizzo l'ID

                    riga2("SMS") = SMS(NumRig1)

                    riga1.Rows.Add(riga2)

                Else
                    ' On load, rows are matched by their ID column rather than their position, and
                    ' IDs at or beyond SMS.Count are skipped so the collection never grows.
                    i = riga1.Rows(NumRig1).Item("ID") ' mi serve per il controllo della Count degli SMS
                    If i < SMS.Count Then
                        SMS(i) = ClsConf.LeggiCampoRecordset(riga1.Rows(NumRig1), "SMS")
                    End If
                End If
            Next NumRig1
            SalvaLeggiDBSMS = True

        Catch
            Program.ControllaErrori("Function SalvaLeggiDBSMS of Class StrSMS")
            SalvaLeggiDBSMS = False
        End Try
    End Function
    '*************************************'
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef scrivi As Boolean)
        Dim j As Long
        Dim k As Long
        Try
            j = LocalMapSrec.cercaindy("SMSPrememorizzati")

            If j <> -1 Then
                For k = 0 To 14
                    ' Null entries are replaced so the memory routine always gets a string.
                    If IsNothing(SMS(k)) Then
                        SMS(k) = ""
                    End If
                    ' Each message takes a fixed 95-unit block, so the 15 blocks span 1425 units
                    ' and message 3 starts at the base plus 285.
                    LocalMapSrec.ScriviLeggiStringaDaVisuAddr(j, SMS.Item(k), 95, scrivi)
                    j = j + 95
                Next k
            End If

        Catch
            Program.ControllaErrori("Sub WriteReadSrecord of Class StrSMS")
        End Try
    End Sub
    '*************************************'
    Public Function SMSProgrammato(ByVal NumVisu As Long) As Boolean
        Dim SMSLetto As String

        Try

            SMSLetto = SMS.Item(NumVisu)
        Catch
            Program.ControllaErrori("Function SMSProgrammato of Class StrSMS")
        End Try

        If SMSLetto = SMSSTART Then
            SMSProgrammato = False
        Else
            SMSProgrammato = True
        End If

    End Function
    '*************************************'
    Public Function ControllaValidita(ByVal Lista As ClsError) As Boolean
        ControllaValidita = True
    End Function
    '*************************************'
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
        ' nulla
    End Sub
    '*************************************'
    Public Sub CompatibilitaLettura()

    End Sub

    ' controlla se l'SMS indicato e' programmato (testo non vuoto)
    Public Function ControllaSePresent(ByVal rigatmp As Long) As Boolean
        Try
            ' Because of Trim, a message of only spaces also counts as not present.
            If Trim(SMS.Item(rigatmp)) = "" Then
                Return False
            Else
                Return True
            End If
        Catch
            Program.ControllaErrori("Function ControllaSePresent of Class StrSMS")
            Exit Function
        End Try
    End Function
End Class
''' <summary>
''' Holds the sub-tone settings; a slot holding NO_SUBTONO counts as having no sub-tone.
''' </summary>
Public Class StrSubtoni

    Public Subtono As CollectionRENRILIO
    ''' <summary>
    ''' Value that marks a slot as not set, used both to fill new slots and in SubtonoProgrammato.
    ''' </summary>
    Private Const NO_SUBTONO As Long = 39
    Public Sub New()

        Try

            Subtono = New CollectionRENRILIO 'creo l'oggetto della classe
            Clearall(    )

        Catch
            Program.ControllaErrori("Class_New of Class StrSubtoni")
        End Try
    End Sub

    Public Sub inizializza(ByVal NumMaxSub As Long)
        Try

            Dim a As Long

            Subtono.Clearall(    )
            For a = 0 To NumMaxSub - 1
                Subtono.Add(NO_SUBTONO, a)
            Next a

        Catch
            Program.ControllaErrori("Sub inizializza of Class StrSubtoni")
        End Try
    End Sub
    Public Sub Clearall()
        Try

            Subtono.Clearall(    )
        Catch
            Program.ControllaErrori("Sub Clearall of Class StrSubtoni")
        End Try
    End Sub
    Public Function SalvaLeggiDBSubtoni(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean, ByVal numSubt As Long) As Boolean
        Dim riga1 As DataTable
        Dim i As Long
        Dim K1 As Long
        Dim NumRig1 As Long
        Dim riga2 As DataRow

        Try
            If scrivi = True Then
                riga1 = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Int32), riga1)
                ClsConf.AggiungiCampo("Subtoni", GetType(Int32), riga1)
            Else
                riga1 = ds.Tables(nometabella)
            End If

            If scrivi = False Then
                K1 = riga1.Rows.Count - 1
            Else
                ' Saving writes numSubt rows, so Subtono must hold at least numSubt items.
                K1 = numSubt - 1
            End If

            For NumRig1 = 0 To K1

                If scrivi = True Then
                    riga2 = riga1.NewRow

                    riga2("ID") = NumRig1 ' memorizzo l'ID

                    riga2("Subtoni") = Subtono.Item(NumRig1)

                    riga1.Rows.Add(riga2)

                Else
                    i = riga1.Rows(NumRig1).Item("ID") ' mi serve per il controllo della Count dei subtono
                    ' IDs outside the current count are ignored, so the size set by inizializza is
                    ' kept.
                    If i < Subtono.Count Then
                        Subtono.Item(i) = ClsConf.LeggiCampoRecordset(riga1.Rows(NumRig1), "Subtoni")
                    End If
                End If
            Next NumRig1

            SalvaLeggiDBSubtoni = True
        Catch
            Program.ControllaErrori("Function SalvaLeggiDBSubtoni of Class StrSubtoni")
            SalvaLeggiDBSubtoni = False
            Exit Function

        End Try
    End Function
    '*************************************'
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef nomevar As String, ByRef scrivi As Boolean)

        Dim j As Long
        Dim k As Long
        Dim vettoreIndirizzi As UnsignedChar = New UnsignedChar


        ' Subtono ha una Count = lunghezza variante del numero di subtono previsto via software
        ' il Count va da 0 a lunghezza incrementale

        Try
            j = LocalMapSrec.cercaindy(nomevar)

            If j <> -1 Then
                ' One byte per sub-tone at consecutive addresses, so sub-tone 5 is at the base
                ' address plus 5.
                For k = 0 To Subtono.Count - 1
                    vettoreIndirizzi.Value = Subtono.Item(k)
                    LocalMapSrec.ScriviLeggiByteAddr(j, vettoreIndirizzi, scrivi)
                    ' Value is copied back after the call, so in read mode the byte read from the
                    ' image is stored in Subtono.
                    Subtono.Item(k) = vettoreIndirizzi.Value
                    j += 1
                Next k
            End If

        Catch
            Program.ControllaErrori("Sub WriteReadSrecord of Class StrSubtoni")
        End Try
    End Sub
    '*************************************'
    Public Function SubtonoProgrammato(ByVal numSub As Long) As Boolean
        Dim SubtonoLetto As Long

        Try

            ' numSub is used directly as the index into Subtono.
            SubtonoLetto = Subtono.Item(numSub)
        Catch
            Program.ControllaErrori("Function SubtonoProgrammato of Class SubtonoProgrammato")
            ' If the lookup fails, the function returns False.
            Exit Function
        End Try

        If SubtonoLetto = NO_SUBTONO Then
            SubtonoProgrammato = False
        Else
            SubtonoProgrammato = True
        End If

    End Function
    '*************************************'
    Public Function ControllaValidita(ByVal Lista As ClsError) As Boolean
        ControllaValidita = True
    End Function
    '*************************************'
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
        ' nulla
    End Sub
    '*************************************'
    Public Sub CompatibilitaLettura()

    End Sub

End Class
