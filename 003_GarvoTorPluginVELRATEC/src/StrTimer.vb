''' <summary>
''' Keeps 26 numeric timer settings, indexed 0 to 25, in the shared Timer collection and moves them
''' between three places: built-in defaults, a DataSet table and a MapSrec record. inizializza adds
''' the 26 entries and sets their defaults. SalvaLeggiDBTimer and WriteReadSrecord then read or
''' overwrite those entries by index, so the entries must exist before either runs. WriteReadSrecord
''' changes the units of most values: some are divided by 100 or 10 when written and multiplied back
''' when read, and the rest are copied as they are. Every method that catches an exception passes a
''' location string to ControllaErrori and does not rethrow it.
''' </summary>
Public Class StrTimer
    ''' <summary>
    ''' Collection indexed by timer number; every method below reads or writes it by that index.
    ''' </summary>
    Public Timer As CollectionEMC


    Public Sub New()
        Try
            Timer = New CollectionEMC

            ' New does not call inizializza, so default values appear only after an explicit call
            ' to it.
            Clearall()

        Catch ex As Exception
            ControllaErrori("Class_New of Class StrTimer")
        End Try
    End Sub
    Sub Clearall()
        Timer.Clearall()
    End Sub

    Sub inizializza()
        Try
            ' The 26 indices match nmax = 25 in SalvaLeggiDBTimer and the highest index (25)
            ' handled in WriteReadSrecord.
            For i As Long = 0 To 25
                Timer.Add(0, (i))
                Select Case i
                    Case 0 : Timer.Item(i) = 1000
                    Case 1 : Timer.Item(i) = 2000
                    Case 2 : Timer.Item(i) = 3000
                    Case 3 : Timer.Item(i) = 4000
                    Case 4 : Timer.Item(i) = 5000
                    Case 5 : Timer.Item(i) = 10000
                    Case 6 : Timer.Item(i) = 20000
                    Case 7 : Timer.Item(i) = 30000
                    Case 8 : Timer.Item(i) = 60000
                    Case 9 : Timer.Item(i) = 120000
                    Case 10 : Timer.Item(i) = 10000
                    Case 11 : Timer.Item(i) = 3000
                    Case 12 : Timer.Item(i) = 1500
                    Case 13 : Timer.Item(i) = 1500
                    Case 14 : Timer.Item(i) = 5000
                    Case 15 : Timer.Item(i) = 1500
                    Case 16 : Timer.Item(i) = 1000
                    Case 17 : Timer.Item(i) = 500
                    Case 18 : Timer.Item(i) = 100
                    Case 19 : Timer.Item(i) = 60000
                    Case 20 : Timer.Item(i) = 5000
                    Case 21 : Timer.Item(i) = 1000
                    Case 22 : Timer.Item(i) = 100
                    Case 23 : Timer.Item(i) = 100
                    Case 24 : Timer.Item(i) = 30000
                    Case 25 : Timer.Item(i) = 500

                End Select
            Next
        Catch ex As Exception
            ControllaErrori("Sub inizializza of Class StrTimer")
        End Try
    End Sub

    ''' <summary>
    ''' When scrivi is True, the table is rebuilt with ID and Timer columns and one row is written
    ''' per index from 0 to 25. When scrivi is False, existing rows are read back into the
    ''' collection. Returns True on success and False if any exception occurs. For example, a table
    ''' name missing from ds makes Tables.Item return Nothing, and the next Dt.Rows access throws.
    ''' </summary>
    Function SalvaLeggiDBTimer(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean
        Try
            Dim Dt As DataTable
            Dim i As Long, p As Long
            Dim nmax As Long

            If scrivi Then
                Dt = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Integer), Dt)
                ClsConf.AggiungiCampo("Timer", GetType(Integer), Dt)

            Else
                Dt = ds.Tables.Item(nometabella)
            End If


            If Not scrivi Then
                ' On read, the loop is driven by the row count. An empty table gives nmax = -1, so
                ' no iteration runs and the function returns True.
                nmax = Dt.Rows.Count - 1
            Else
                nmax = 25
            End If


            Dim nr As DataRow

            For i = 0 To nmax
                If scrivi Then
                    nr = Dt.NewRow
                    nr.Item("ID") = i
                    nr.Item("Timer") = Timer.Item(i)
                    Dt.Rows.Add(nr)
                Else
                    ' The ID column, not the row position, chooses the target index, so rows may
                    ' be stored in any order.
                    p = Dt.Rows(i)("ID")
                    ' IDs at or above the entry count are skipped. For example, with 26 entries, a
                    ' row with ID 30 is ignored.
                    If p < Timer.Count Then
                        Timer.Item(p) = ClsConf.LeggiCampoRecordset(Dt.Rows(i), "Timer")
                    End If
                End If

            Next


            SalvaLeggiDBTimer = True

        Catch ex As Exception
            ControllaErrori("Function SalvaLeggiDBTimer of CLas StrTimer")
            SalvaLeggiDBTimer = False
        End Try
    End Function

    ''' <summary>
    ''' scrivi chooses the direction. Both branches handle the same fields, and the read branch
    ''' applies the inverse of each scaling used by the write branch.
    ''' </summary>
    Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef scrivi As Boolean)
        Try

            Dim index As Long
            Dim long1 As New UnsignedLong
            Dim posbase As Long
            Dim int1 As New UnsignedShort

            If scrivi Then

                ' cercaindy returns -1 here when the block is not found. In that case the nine
                ' block slots are skipped, but the named fields after it are still processed.
                posbase = LocalMapSrec.cercaindy("preset_timer_action")
                If posbase = -1 Then

                Else
                    ' Indices 0 to 8 go into nine consecutive 4-byte slots starting at posbase,
                    ' each divided by 100. For example, the default 1000 is stored as 10.
                    For i As Long = 0 To 8
                        long1.value = Timer.Item(i) / 100
                        LocalMapSrec.ScriviLeggiLongAddr(posbase, long1, scrivi)
                        posbase = posbase + 4
                    Next i

                End If

                ' Indices 9 to 11, 18, 19 and 24 are divided by 10 and stored as longs. For
                ' example, the default 120000 for index 9 is stored as 12000.
                long1.value = Timer.Item(9) / 10
                LocalMapSrec.ScriviLeggiLong("preset_timeout_tx", long1, scrivi)
                long1.value = Timer.Item(10) / 10
                LocalMapSrec.ScriviLeggiLong("preset_timeout_avviso", long1, scrivi)
                long1.value = Timer.Item(11) / 10
                LocalMapSrec.ScriviLeggiLong("preset_timer_penalty", long1, scrivi)
                long1.value = Timer.Item(18) / 10
                LocalMapSrec.ScriviLeggiLong("preset_timer_port_off", long1, scrivi)
                long1.value = Timer.Item(19) / 10
                LocalMapSrec.ScriviLeggiLong("preset_timer_forza_invio", long1, scrivi)
                ' Indices 20 to 23 are also divided by 10 but go into short fields. For example,
                ' 5000 becomes 500.
                int1.value = Timer.Item(20) / 10
                LocalMapSrec.ScriviLeggiShort("time_gps", int1, scrivi)
                int1.value = Timer.Item(21) / 10
                LocalMapSrec.ScriviLeggiShort("preset_timer_anti_r_alarm_in", int1, scrivi)
                int1.value = Timer.Item(22) / 10
                LocalMapSrec.ScriviLeggiShort("preset_timer_anti_r_aux_in_a", int1, scrivi)
                int1.value = Timer.Item(23) / 10
                LocalMapSrec.ScriviLeggiShort("preset_timer_anti_r_aux_in_b", int1, scrivi)
                long1.value = Timer.Item(24) / 10
                LocalMapSrec.ScriviLeggiLong("sc_pre_timer_uscita_dal_canale", long1, scrivi)
                ' Indices 12 to 17 and 25 are copied without scaling. Index 16 goes into a long
                ' field and the others into short fields.
                int1.value = Timer.Item(12)
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_EMC", int1, scrivi)
                int1.value = Timer.Item(13)
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_IMPIANTO", int1, scrivi)
                int1.value = Timer.Item(14)
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_FIX", int1, scrivi)
                int1.value = Timer.Item(15)
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_SHORT", int1, scrivi)
                long1.value = Timer.Item(16)
                LocalMapSrec.ScriviLeggiLong("preset_invio_temporizzato", long1, scrivi)
                int1.value = Timer.Item(17)
                LocalMapSrec.ScriviLeggiShort("time_let_autorisposta", int1, scrivi)
                int1.value = Timer.Item(25)
                LocalMapSrec.ScriviLeggiShort("preset_timer_let_codice_analog", int1, scrivi)

            Else

                posbase = LocalMapSrec.cercaindy("preset_timer_action")
                If posbase = -1 Then

                Else
                    For i As Long = 0 To 8
                        ' Mirrors the write loop: each stored value is multiplied by 100, so a
                        ' stored 10 is read back as 1000.
                        LocalMapSrec.ScriviLeggiLongAddr(posbase, long1, scrivi)
                        Timer.Item(i) = long1.value
                        ' After a read, indices 0 to 8 always hold multiples of 100. A written
                        ' value such as 1050 therefore cannot come back unchanged.
                        Timer.Item(i) = Timer.Item(i) * 100
                        posbase = posbase + 4
                    Next i
                End If
                ' Each field read here is multiplied by 10, undoing the division in the write
                ' branch. For example, a stored 12000 becomes 120000 at index 9.
                LocalMapSrec.ScriviLeggiLong("preset_timeout_tx", long1, scrivi)
                Timer.Item(9) = long1.value * 10
                LocalMapSrec.ScriviLeggiLong("preset_timeout_avviso", long1, scrivi)
                Timer.Item(10) = long1.value * 10
                LocalMapSrec.ScriviLeggiLong("preset_timer_penalty", long1, scrivi)
                Timer.Item(11) = long1.value * 10
                LocalMapSrec.ScriviLeggiLong("preset_timer_port_off", long1, scrivi)
                Timer.Item(18) = long1.value * 10
                LocalMapSrec.ScriviLeggiLong("preset_timer_forza_invio", long1, scrivi)
                Timer.Item(19) = long1.value * 10
                LocalMapSrec.ScriviLeggiShort("time_gps", int1, scrivi)
                Timer.Item(20) = int1.value * 10
                LocalMapSrec.ScriviLeggiShort("preset_timer_anti_r_alarm_in", int1, scrivi)
                Timer.Item(21) = int1.value * 10
                LocalMapSrec.ScriviLeggiShort("preset_timer_anti_r_aux_in_a", int1, scrivi)
                Timer.Item(22) = int1.value * 10
                LocalMapSrec.ScriviLeggiShort("preset_timer_anti_r_aux_in_b", int1, scrivi)
                Timer.Item(23) = int1.value * 10
                LocalMapSrec.ScriviLeggiLong("sc_pre_timer_uscita_dal_canale", long1, scrivi)
                Timer.Item(24) = long1.value * 10
                ' Fields written unscaled are read back unscaled into the same indices.
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_EMC", int1, scrivi)
                Timer.Item(12) = int1.value
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_IMPIANTO", int1, scrivi)
                Timer.Item(13) = int1.value
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_FIX", int1, scrivi)
                Timer.Item(14) = int1.value
                LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_PAG_SHORT", int1, scrivi)
                Timer.Item(15) = int1.value
                LocalMapSrec.ScriviLeggiLong("preset_invio_temporizzato", long1, scrivi)
                Timer.Item(16) = long1.value
                LocalMapSrec.ScriviLeggiShort("time_let_autorisposta", int1, scrivi)
                Timer.Item(17) = int1.value
                LocalMapSrec.ScriviLeggiShort("preset_timer_let_codice_analog", int1, scrivi)
                Timer.Item(25) = int1.value
            End If

        Catch ex As Exception
            ControllaErrori("Sub WriteReadSrecord of Class StrTimer")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True whatever Lista contains, so no timer value is ever rejected.
    ''' </summary>
    Function ControllaValidita(ByVal Lista As ClsError) As Boolean
        ControllaValidita = True
    End Function
    ''' <summary>
    ''' The body is empty; calling it leaves the timers and ListaTMP unchanged.
    ''' </summary>
    Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
    End Sub
    Sub CompatibilitaLettura()

    End Sub

End Class
