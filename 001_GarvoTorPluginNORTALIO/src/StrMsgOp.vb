' Holds a fixed table of 119 operator message slots, each with a variable name, length, group,
' enable flag, fixed-field layout and display text. All the arrays are parallel and share the slot
' index. inizializza fills them from the plugin string database in a chosen language,
' SalvaLeggiDBMsgOp copies names and texts to or from a DataSet table, and WriteReadSrecord
' exchanges the enabled texts with a MapSrec. Clearall has to run before inizializza, because
' inizializza adds layout entries to FixMsg objects that only Clearall creates.
Imports GarvoTor.ModulePrinc
Imports GarvoTor.ModPlugFirmVeicolare
Imports ADODB
Imports RenrilioCom
Public Class StrMsgOp
    Private Const nometabpag = "MessaggiOp"
    ''' <summary>
    ''' Bounds of 118 give 119 elements, indices 0 to 118, and the loops below that run to 118
    ''' depend on this.
    ''' </summary>
    Public stringa(118) As String
    Public Tabella_Strin(118) As String
    Public Tabella_Dimens(118) As Integer
    Public Tabella_Gruppo(118) As Integer
    Public Tabella_Enable(118) As Boolean
    Public FixMsg(118) As ClsMsgOperativi
    Public Enum ConstMessage
        ConstMessageDecimal = 0
        ConstMessageHexDecimal = 1
    End Enum
    ''' <summary>
    ''' Empties every text and gives every slot a fresh ClsMsgOperativi, which discards any layout
    ''' loaded earlier.
    ''' </summary>
    Public Sub Clearall()
        Dim i As Integer
        For i = 0 To stringa.Length - 1
            stringa(i) = ""
        Next
        For i = 0 To 118
            FixMsg(i) = New ClsMsgOperativi
        Next
    End Sub
    ''' <summary>
    ''' Rows 0 to NumeroMax−1 of the MessaggiOp table fill the slots with the same index.
    ''' </summary>
    Public Sub inizializza(ByVal NumeroMax As Long, ByVal NomeDBFirm As String, ByVal linguaPass As String)
        Dim i As Long
        Dim X As Integer
        Dim comando As String
        Dim Grid() As String
        Dim MyRdBStringhe As New RdBStringhe
        ' If the string database cannot be opened, the user sees an error and every array keeps
        ' its previous contents.
        If Not MyRdBStringhe.InizializzaDbStr(NomeDBFirm, 3, linguaPass) Then

            MessageBox.Show("Error Reading Plugin String Table", "", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If
        Try
            For i = 0 To NumeroMax - 1
                If MyRdBStringhe.LeggiCampo(i, nometabpag, "ENABLE") Then
                    Me.Tabella_Enable(i) = True
                Else
                    Me.Tabella_Enable(i) = False
                End If
                Me.Tabella_Strin(i) = MyRdBStringhe.LeggiCampo(i, nometabpag, "NOMEVAR")
                Me.Tabella_Dimens(i) = MyRdBStringhe.LeggiCampo(i, nometabpag, "LENVAR")
                Me.Tabella_Gruppo(i) = MyRdBStringhe.LeggiCampo(i, nometabpag, "GROUPVAR")
                ' The layout column name is built from the language code, so "ita" reads column
                ' "FIXITA".
                comando = MyRdBStringhe.LeggiCampo(i, nometabpag, "FIX" & linguaPass.ToUpper)
                ' Each ";"-separated entry is expected as "chars,type,field". For example "4,1,2;"
                ' splits into "4,1,2" and an empty trailing entry, which yields one real entry at
                ' position 0 and one "" placeholder with -1.
                Grid = comando.Split(";")

                For X = 0 To Grid.Length - 1
                    comando = Grid(X)
                    If Not IsNothing(comando) And (comando.Length <> 0) Then
                        Dim TokenRiga() As String = comando.Split(",")
                        ' The entry's position X is passed with each token so the three lists stay
                        ' aligned entry by entry.
                        Me.FixMsg(i).CaratteriOccupati.Add(TokenRiga(0), X)
                        Me.FixMsg(i).TipoScaricato.Add(TokenRiga(1), X)
                        Me.FixMsg(i).NumeroCampo.Add(TokenRiga(2), X)
                    Else
                        Me.FixMsg(i).CaratteriOccupati.Add("", -1)
                        Me.FixMsg(i).TipoScaricato.Add("", -1)
                        Me.FixMsg(i).NumeroCampo.Add("", -1)
                    End If
                Next
            Next


            ' This second pass places each text by looking up its name among the names loaded in
            ' the first pass, not by row number. If the lookup throws, X keeps its previous value.
            For i = 0 To NumeroMax - 1
                Try
                    X = Array.IndexOf(Me.Tabella_Strin, MyRdBStringhe.LeggiCampo(i, nometabpag, "NomeVar"))
                Catch caricaex As Exception
                End Try
                Try
                    ' Texts fall back from the requested language to ENG, then ITA, then an empty
                    ' string, moving on each time reading a column throws.
                    Me.stringa(X) = MyRdBStringhe.LeggiCampo(i, nometabpag, linguaPass)
                Catch caricaex As Exception
                    Try
                        Me.stringa(X) = MyRdBStringhe.LeggiCampo(i, nometabpag, "ENG")
                    Catch caricaex1 As Exception
                        Try
                            Me.stringa(X) = MyRdBStringhe.LeggiCampo(i, nometabpag, "ITA")
                        Catch caricaex2 As Exception
                            Me.stringa(X) = ""
                        End Try
                    End Try
                End Try
            Next i
        Catch ex As Exception
            ControllaErrori("Sub inizializza of Class StrMsgOp")
        End Try

        MyRdBStringhe = Nothing
    End Sub
    ''' <summary>
    ''' With scrivi True, the table is recreated with ID, NOMEVAR and Stringa columns and gets one
    ''' row per slot, 0 to 118. With scrivi False, each existing row is read back. Any exception is
    ''' reported and the function returns False.
    ''' </summary>
    Public Function SalvaLeggiDBMsgOp(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean

        Try

            Dim tabdesc As DataTable
            Dim i As Long
            If scrivi Then
                tabdesc = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Integer), tabdesc)
                ClsConf.AggiungiCampo("NOMEVAR", GetType(String), tabdesc)
                ClsConf.AggiungiCampo("Stringa", GetType(String), tabdesc)
            Else
                tabdesc = ds.Tables(nometabella)
            End If
            Dim Riga As DataRow
            Dim ID As Long
            Dim idx As Integer
            Dim MaxIndex As Long
            If Not scrivi Then
                MaxIndex = tabdesc.Rows.Count - 1
            Else
                MaxIndex = 118
            End If
            For i = 0 To MaxIndex
                If scrivi Then
                    Riga = tabdesc.NewRow
                    Riga("ID") = i
                    Riga("NOMEVAR") = Tabella_Strin(i)
                    Riga("Stringa") = Me.stringa(i)

                    tabdesc.Rows.Add(Riga)

                Else
                    ID = tabdesc.Rows(i).Item("ID")
                    ' Rows whose ID is outside the slot range are skipped. The target slot is then
                    ' found by NOMEVAR, so rows with unknown names are ignored as well.
                    If ID < Me.stringa.Length Then
                        idx = Array.IndexOf(Me.Tabella_Strin, tabdesc.Rows(i).Item("NOMEVAR"))
                        If idx <> -1 Then
                            Me.stringa(idx) = ClsConf.LeggiCampoRecordset(tabdesc.Rows(i), "Stringa")
                        End If
                    End If
                End If

            Next
            Return True
        Catch ex As Exception
            ControllaErrori("Function SalvaLeggiDBMsgOp of Class StrMsgOp")
            Return False
        End Try

    End Function

    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef scrivi As Boolean)
        Try
            ' Only enabled slots are exchanged, each with its configured length, and scrivi sets
            ' the direction.
            For i As Long = 0 To 118
                If Me.Tabella_Enable(i) Then
                    LocalMapSrec.ScriviLeggiStringaDaVisu(Tabella_Strin(i), Me.stringa(i), Tabella_Dimens(i), scrivi)
                End If
            Next
        Catch ex As Exception
            ControllaErrori("Sub WriteReadSrecord of Class StrMsgOp")
        End Try
    End Sub

    ''' <summary>
    ''' The result is always True, and Lista is not examined.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError) As Boolean
        Return (True)

    End Function
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
        ' For firmware whose first six characters are "WWSTDY", the six named messages have each
        ' "%1l" placeholder renamed to "%2l". All other slots stay unchanged.
        If (ListaTMP.Firmware.Substring(0, 6) = "WWSTDY") Then
            Dim index As Integer
            For index = 0 To Tabella_Strin.Length - 1
                Select Case Tabella_Strin(index)
                    Case "VISU_MEMO_TXT0"
                        Me.stringa(index) = Me.stringa(index).Replace("%1l", "%2l")
                    Case "VISU_RICHIAMO_TEXT"
                        Me.stringa(index) = Me.stringa(index).Replace("%1l", "%2l")
                    Case "VISU_PAG_MEMO1"
                        Me.stringa(index) = Me.stringa(index).Replace("%1l", "%2l")
                    Case "VISU_PAG_RICHIAMO"
                        Me.stringa(index) = Me.stringa(index).Replace("%1l", "%2l")
                    Case "VISU_PAG_FIFO_RICHIAMO"
                        Me.stringa(index) = Me.stringa(index).Replace("%1l", "%2l")
                    Case "VISU_PAG_FIFO_RICHIAMO_OLD"
                        Me.stringa(index) = Me.stringa(index).Replace("%1l", "%2l")
                End Select


            Next index
        End If
    End Sub
    Public Sub CompatibilitaLettura()

    End Sub
End Class
