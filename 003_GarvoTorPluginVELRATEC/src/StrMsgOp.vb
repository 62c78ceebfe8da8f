' Holds a fixed table of 107 operator-message entries, each with a variable name, a field length,
' a group, per-position fix data and its text in the chosen language. inizializza loads names,
' sizes and texts from the plugin string database. SalvaLeggiDBMsgOp saves or restores the texts
' in a DataSet keyed by variable name, and WriteReadSrecord copies each text to or from the memory
' map under its name and length. Clearall must run before inizializza, because it creates the
' FixMsg objects that inizializza fills. StrMenu reads Tabella_Strin from here to resolve its menu
' variables.
Imports RenrilioLibrary
Imports GarvoTor.ModulePrinc
Imports GarvoTor.MappaPesi

Public Class StrMsgOp
    Private Const nometabpag As String = "MessaggiOp"

    Enum ConstMessage
        ConstMessageDecimal = 0
        ConstMessageHexDecimal = 1
    End Enum


#Region "Specifiche Classe"

    ''' <summary>
    ''' All five arrays are parallel over indices 0 to 106; index k describes the same variable in
    ''' each.
    ''' </summary>
    Public stringa(106) As String
    Public Tabella_Strin(106) As String
    Public Tabella_Dimens(106) As Integer
    Public Tabella_Gruppo(106) As Integer
    Public FixMsg(106) As ClsMsgOperativi

#End Region

#Region "Metodi"
    Public Sub Clearall()
        For indice As Integer = 0 To stringa.Length - 1
            stringa(indice) = ""
        Next
        ' New ClsMsgOperativi objects replace the old ones, discarding fix data from any earlier
        ' inizializza.
        For indice As Integer = 0 To 106
            FixMsg(indice) = New ClsMsgOperativi

        Next

    End Sub

    Public Sub inizializza(ByVal NumeroMax As Long, ByVal NomeDBFirm As String, ByVal linguaPass As String)

        Dim LinguaCorr As Integer
        Dim dbSTR As New RdBStringhe
        ' If the string database cannot be opened, an error box is shown and the method returns
        ' with the tables unchanged.
        If Not dbSTR.InizializzaDbStr(NomeDBFirm, 3, linguaPass) Then
            MessageBox.Show("Error Reading Plugin String Table", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        Try
            Dim indice As Long
            ' Rows are read by position 0 to NumeroMax-1, so NumeroMax must not exceed 107, the
            ' array size.
            For indice = 0 To NumeroMax - 1
                Tabella_Strin(indice) = dbSTR.LeggiCampo(indice, nometabpag, "NOMEVAR")
                Tabella_Dimens(indice) = dbSTR.LeggiCampo(indice, nometabpag, "LENVAR")
                Tabella_Gruppo(indice) = dbSTR.LeggiCampo(indice, nometabpag, "GROUPVAR")
                Dim stmp As String = dbSTR.LeggiCampo(indice, nometabpag, "FIX" & linguaPass.ToUpper)

                ' The FIX field holds semicolon-separated entries, each with three comma-separated
                ' tokens added under the entry's position; empty entries add blanks with -1.
                ' Example: "12,1,3;" gives entry 0 with 12, 1 and 3, and entry 1 as blanks.
                Dim campi() As String = stmp.Split(";"c)
                For LinguaCorr = 0 To campi.Length - 1
                    Dim t As String = campi(LinguaCorr)
                    If Not IsNothing(t) And t.Length <> 0 Then
                        Dim tokens() As String = t.Split(","c)
                        'Caratteri occupati
                        FixMsg(indice).CaratteriOccupati.Add(tokens(0), LinguaCorr)
                        'Tipo di scaricato
                        FixMsg(indice).TipoScaricato.Add(tokens(1), LinguaCorr)
                        'guance
                        FixMsg(indice).NumeroCampo.Add(tokens(2), LinguaCorr)
                    Else
                        FixMsg(indice).CaratteriOccupati.Add("", -1)
                        'Tipo di scaricato
                        FixMsg(indice).TipoScaricato.Add("", -1)
                        'guance
                        FixMsg(indice).NumeroCampo.Add("", -1)
                    End If
                Next
            Next

            ' The second pass places each row's text in the slot whose name matches, found with
            ' Array.IndexOf, so a duplicate name always lands in its first slot.
            For indice = 0 To NumeroMax - 1
                Try
                    LinguaCorr = Array.IndexOf(Tabella_Strin, dbSTR.LeggiCampo(indice, nometabpag, "NomeVar"))
                Catch ex As Exception
                End Try
                Try
                    ' The text falls back from the linguaPass column to ENG, then ITA, then an
                    ' empty string, each step taken only when the previous read throws.
                    stringa(LinguaCorr) = dbSTR.LeggiCampo(indice, nometabpag, linguaPass)
                Catch ex As Exception
                    Try
                        stringa(LinguaCorr) = dbSTR.LeggiCampo(indice, nometabpag, "ENG")
                    Catch ex2 As Exception
                        Try
                            stringa(LinguaCorr) = dbSTR.LeggiCampo(indice, nometabpag, "ITA")
                        Catch ex3 As Exception
                            stringa(LinguaCorr) = ""
                        End Try
                    End Try
                End Try
            Next
        Catch
            Program.ControllaErrori("Sub inizializza of Class StrMsgOp")
        End Try
        dbSTR = Nothing

    End Sub

    Public Function SalvaLeggiDBMsgOp(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean
        'scrive i dati del DB
        Try
            Dim dt As DataTable
            Dim indice As Long
            Dim dr As DataRow
            Dim indiceDB As Long
            Dim indicestringa As Integer
            If scrivi Then
                dt = ClsConf.RicreaTabella(nometabella, ds)
                'impostazioni del DB
                ClsConf.AggiungiCampo("ID", GetType(Integer), dt)
                ClsConf.AggiungiCampo("NOMEVAR", GetType(String), dt)
                ClsConf.AggiungiCampo("Stringa", GetType(String), dt)
            Else
                dt = ds.Tables(nometabella)
            End If
            Dim indicefine As Long
            If Not scrivi Then
                indicefine = dt.Rows.Count - 1
            Else
                ' Saving always writes all 107 entries with their ID, name and text.
                indicefine = 106
            End If
            For indice = 0 To indicefine
                If scrivi Then
                    dr = dt.NewRow
                    dr.Item("ID") = indice
                    dr.Item("NOMEVAR") = Tabella_Strin(indice)
                    dr.Item("Stringa") = stringa(indice)
                    dt.Rows.Add(dr)
                Else
                    indiceDB = dt.Rows(indice).Item("ID")
                    ' On load the NOMEVAR column, not the ID, picks the slot, so saved texts
                    ' follow their variable even if the string table order changes; names that are
                    ' not present are skipped.
                    If indiceDB < stringa.Length Then
                        indicestringa = Array.IndexOf(Tabella_Strin, dt.Rows(indice).Item("NOMEVAR"))
                        If indicestringa <> -1 Then
                            stringa(indicestringa) = ClsConf.LeggiCampoRecordset(dt.Rows(indice), "Stringa")
                        End If
                    End If
                End If
            Next
            SalvaLeggiDBMsgOp = True
        Catch
            Program.ControllaErrori("Function SalvaLeggiDBMsgOp of Class StrMsgOp")
            SalvaLeggiDBMsgOp = False
        End Try
    End Function

    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef scrivi As Boolean)
        Dim Cont As Long
        Try
            ' Each of the 107 entries goes through the map by its variable name and Tabella_Dimens
            ' length, in the direction given by scrivi.
            For Cont = 0 To 106
                LocalMapSrec.ScriviLeggiStringaDaVisu(Tabella_Strin(Cont), stringa(Cont), Tabella_Dimens(Cont), scrivi)
            Next
        Catch
            Program.ControllaErrori("Sub WriteReadSrecord of Class StrMsgOp")
        End Try
    End Sub 'WriteReadSrecord


    ''' <summary>
    ''' Performs no checks: always reports valid and leaves Lista untouched.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError) As Boolean
        Return True
    End Function


    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

    End Sub 'CompatibilitaClasse

    Public Sub CompatibilitaLettura()

    End Sub 'CompatibilitaLettura


#End Region

End Class
