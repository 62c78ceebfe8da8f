' Keeps a list of preset SMS texts, indexed by slot number, and moves them to and from a DataSet
' table and an S-record memory map. The constructor leaves the list empty, so inizializza must run
' first to create the slots. Saving and S-record transfer always use slots 0 to 14, whatever the
' list's size. Errors go to Program.ControllaErrori rather than out to the caller.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports GarvoTor.Plugin_NORTALIO.ClsTimeSlot
Imports GarvoTor.Plugin_NORTALIO.ModuloTime
Imports GarvoTor.Plugin_NORTALIO.ModuloDiagnosi
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Public Class StrSMS
    Public SMS As ClsCollectionObject
    '****************************
    Private Const SMSSTART As String = ""
    '****************************
    Public Sub New()
        SMS = New ClsCollectionObject 'creo l'oggetto della classe
        ' Only empties the list; no slots exist until inizializza runs.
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
            ' Replaces any old content with NumeroMax copies of SMSSTART; a NumeroMax of zero or
            ' less leaves the list empty.
            For k = 0 To NumeroMax - 1
                SMS.Add(SMSSTART)
            Next k

        Catch
            Program.ControllaErrori("Sub inizializza of Class StrSMS")
        End Try
    End Sub
    ''' <summary>
    ''' With scrivi True it rebuilds the table with ID and SMS columns and one row per slot; with
    ''' scrivi False it reads every row back into the slot named by its ID. It returns False only
    ''' when an exception is caught.
    ''' </summary>
    Public Function SalvaLeggiDBSMS(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean
        Dim riga1 As DataTable
        Dim i As Long
        Dim K1 As Long
        Dim NumRig1 As Long
        Dim riga2 As DataRow

        Try

            If scrivi = True Then
                riga1 = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Int32), riga1)
                ClsConf.AggiungiCampo("SMS", GetType(String), riga1)
            Else
                riga1 = ds.Tables(nometabella)
            End If

            If scrivi = False Then
                ' A missing table on read still counts as success and leaves the list as it was.
                If IsNothing(riga1) Then
                    'tabella non trovata
                    SalvaLeggiDBSMS = True
                    Exit Function
                Else
                    K1 = riga1.Rows.Count - 1
                End If
            Else
                ' Writing always emits 15 rows, IDs 0 to 14.
                K1 = 14 '15 sono gli SMS max 0-14
            End If

            For NumRig1 = 0 To K1

                If scrivi = True Then
                    riga2 = riga1.NewRow

                    riga2("ID") = NumRig1 ' memorizzo l'ID

                    riga2("SMS") = SMS(NumRig1)

                    riga1.Rows.Add(riga2)

                Else
                    ' The row's stored ID picks the slot, not the row's position. IDs at or above
                    ' the list's count are skipped, so a table with extra rows cannot add slots.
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
            ' cercaindy gives the start address of the preset SMS area; -1 means the map has none,
            ' so nothing is transferred.
            j = LocalMapSrec.cercaindy("SMSPrememorizzati")

            If j <> -1 Then
                For k = 0 To 14
                    ' A Nothing slot is replaced before the transfer so the call always gets a
                    ' string.
                    If IsNothing(SMS(k)) Then
                        SMS(k) = ""
                    End If
                    LocalMapSrec.ScriviLeggiStringaDaVisuAddr(j, SMS.Item(k), 95, scrivi)
                    ' Each slot takes 95 positions, so slot 2 starts at the area start plus 190.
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

        ' A slot that still holds what inizializza put there counts as not programmed.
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
            If Trim(SMS.Item(rigatmp)) = "" Then
                Return False
            Else
                Return True
            End If
        Catch
            Program.ControllaErrori("Function ControllaSePresent of Class StrSMS")
            ' After a logged error the function returns its default value, False.
            Exit Function
        End Try
    End Function
End Class
