''' <summary>
''' StrToneSet holds one selective-call tone set and the tables for its decoder. The constructor
''' builds four parallel tables, TabellaToni, TabDecMax, TabDecMin and TabDecIncr, keyed by the same
''' index 0 to 37. Each entry in tone is one of those indexes, so one tone code selects a row in all
''' four tables. The Inizializza methods fill tone with preset values, and SalvaLeggiDBToneSet moves
''' tone sets to or from a DataSet table. WriteReadSrecord moves them to or from a MapSrec image and
''' uses TabellaToniDecoder to build each set's decoder strings. VerificaTabellaDecoder and
''' ControllaValidita reject a set when two of its tones claim the same decoder cell.
''' </summary>
Public Class StrToneSet
	''' <summary>
	''' Passed to LeggiStr to pick the text pieces of the decoder overlap error message.
	''' </summary>
	Const nometabpag As String = "PagToneSet"
	''' <summary>
	''' Holds twenty entries with keys 0 to 19, and each value is an index into the four tables. The
	''' decoder methods read slots 0 to 17, and WriteReadSrecord stores all 20 slots as one byte
	''' each.
	''' </summary>
	Public tone As CollectionRENRILIO
	''' <summary>
	''' These tables are filled in New. A tone code k selects entry k of each one, and the cell
	''' range for k runs from TabDecMax(k) up to TabDecMin(k).
	''' </summary>
	Public TabellaToni, TabDecMax, TabDecMin, TabDecIncr As New CollectionRENRILIO
	Public name_toneset As String
	''' <summary>
	''' Stored in the MapSrec image as a 2-byte value.
	''' </summary>
	Public durata_tone As UnsignedShort
	Public nota_gruppo As UnsignedChar
	Public nota_ripetizione As UnsignedChar

	Public Sub New()
		Dim TabDecoderMax() As Integer
		Dim TabDecoderMin() As Integer
		Dim TabDecoderIncr() As Integer
		Dim Cont1, ContUb As Long
		Dim Tabella() As String = {"0", "300", "680", "740", "810", "825", _
			"873", "885", "930", "970", "991", "1000", "1055", "1060", "1124", _
			"1160", "1197", "1270", "1275", "1358", "1400", "1446", "1530", _
			"1540", "1640", "1670", "1747", "1830", "1860", "1981", "2000", _
			"2110", "2200", "2247", "2400", "2600", "2800", "3000"}

		TabDecoderMax = New Integer() {0, 0, 515, 461, 409, 401, 369, 362, _
			337, 318, 308, 304, 281, 279, 255, 243, 231, 209, 208, 187, 176, _
			166, 149, 148, 130, 124, 113, 101, 98, 83, 80, 69, 60, 56, 43, 29, _
			16, 0}
		TabDecoderMin = New Integer() {0, 0, 555, 499, 444, 433, 400, 394, _
			368, 347, 336, 331, 307, 306, 280, 267, 254, 232, 230, 207, 197, _
			186, 168, 165, 147, 142, 129, 117, 112, 97, 95, 82, 73, 68, 55, 38, _
			27, 0}
		TabDecoderIncr = New Integer() {0, 50, 42, 41, 40, 40, 39, 32, 30, 29, _
			28, 27, 27, 25, 24, 23, 22, 21, 21, 19, 18, 18, 16, 16, 15, 15, 14, _
			14, 13, 12, 12, 12, 11, 11, 10, 9, 9, 8}

		tone = New CollectionRENRILIO
		durata_tone = New UnsignedShort
		nota_gruppo = New UnsignedChar
		nota_ripetizione = New UnsignedChar
		TabellaToni = New CollectionRENRILIO
		TabDecMax = New CollectionRENRILIO
		TabDecMin = New CollectionRENRILIO
		TabDecIncr = New CollectionRENRILIO

		' popolamento collezione Tabella toni
		TabellaToni.Clearall()
		' UBound returns 37 for these 38 entries. The other three arrays have the same length, so
		' every key from 0 to 37 exists in all four tables.
		ContUb = UBound(Tabella)
		For Cont1 = 0 To ContUb
			' The key CLng(CStr(Cont1)) is just the position, which lets tone values index the
			' tables directly.
			TabellaToni.Add(Tabella(Cont1), CLng(CStr(Cont1)))
		Next
		' popolamento collezione Tabella Decoder massima
		TabDecMax.Clearall()
		ContUb = UBound(TabDecoderMax)
		For Cont1 = 0 To ContUb
			TabDecMax.Add(TabDecoderMax(Cont1), CLng(CStr(Cont1)))
		Next
		' popolamento collezione Tabella Decoder minima
		TabDecMin.Clearall()
		ContUb = UBound(TabDecoderMin)
		For Cont1 = 0 To ContUb
			TabDecMin.Add(TabDecoderMin(Cont1), CLng(CStr(Cont1)))
		Next
		' popolamento collezione Tabella Decoder Incremento
		TabDecIncr.Clearall()
		ContUb = UBound(TabDecoderIncr)
		For Cont1 = 0 To ContUb
			TabDecIncr.Add(TabDecoderIncr(Cont1), CLng(CStr(Cont1)))
		Next
	End Sub

	''' <summary>
	''' Resets the set to an empty state. The four lookup tables are left as they are, because they
	''' never depend on the set.
	''' </summary>
	Public Sub Clearall()
		tone.Clearall()
		nota_gruppo.Value = 0
		nota_ripetizione.Value = 0
		name_toneset = ""
		durata_tone.value = 0
	End Sub

	''' <summary>
	''' Fills tone with keys 0 to 19 in slot order, and those are the keys the decoder and
	''' WriteReadSrecord read by position. A value of 0 points at table entry "0", which the decoder
	''' methods skip.
	''' </summary>
	Public Sub InizializzaCCIR()
		Try
			name_toneset = "CCIR"
			durata_tone.value = 100
			nota_gruppo.Value = 10
			nota_ripetizione.Value = 14
			tone.Add(29, 0)		'1^ nota
			tone.Add(14, 1)		'2^ nota
			tone.Add(16, 2)    	'3^ nota
			tone.Add(18, 3)    	'4^ nota
			tone.Add(19, 4)    	'5^ nota
			tone.Add(21, 5)    	'6^ nota
			tone.Add(23, 6)    	'7^ nota
			tone.Add(24, 7)    	'8^ nota
			tone.Add(26, 8)    	'9^ nota
			tone.Add(28, 9)    	'10^nota
			tone.Add(34, 10)   	'11^nota
			tone.Add(8, 11)    	'12^nota
			tone.Add(33, 12)   	'Funzione globale
			tone.Add(10, 13)   	'Funzione di gruppo
			tone.Add(31, 14)    ' codice di ripetizione automatica
			tone.Add(0, 15)    	' riservato
			tone.Add(0, 16)    	' riservato
			tone.Add(0, 17)    	' riservato
			tone.Add(34, 18)    ' Toni codice Status 
			tone.Add(31, 19)    ' Toni codice Status 
		Catch
			ControllaErrori("Sub InizializzaCCIR of Class StrToneSet")
		End Try
	End Sub


	''' <summary>
	''' Only the name, the duration and the codes in slots 0 and 10 to 19 differ from CCIR. The
	''' group and repeat slots stay 10 and 14.
	''' </summary>
	Public Sub InizializzaZVEI1()
		Try
			name_toneset = "ZVEI1"
			durata_tone.value = 70
			nota_gruppo.Value = 10
			nota_ripetizione.Value = 14
			tone.Add(34, 0)		'1	2400Hz
			tone.Add(13, 1)		'2	1060Hz
			tone.Add(15, 2)    	'3	1160Hz
			tone.Add(17, 3)    	'4	1270Hz
			tone.Add(20, 4)    	'5	1400Hz
			tone.Add(22, 5)    	'6	1530Hz
			tone.Add(25, 6)    	'7	1670Hz
			tone.Add(27, 7)    	'8	1830Hz
			tone.Add(30, 8)    	'9	2000Hz
			tone.Add(32, 9)    	'0	2200Hz
			tone.Add(36, 10)   	'D.T.	2800Hz
			tone.Add(4, 11)    	'E
			tone.Add(9, 12)
			tone.Add(7, 13)   	'=
			tone.Add(35, 14)    	'C.I.
			tone.Add(0, 15)    	'riservato
			tone.Add(0, 16)    	'riservato
			tone.Add(0, 17)    	'riservato
			tone.Add(36, 18)    	'2800Hz
			tone.Add(35, 19)
		Catch
			ControllaErrori("Sub InizializzaZVEI1 of Class StrToneSet")
		End Try
	End Sub

	''' <summary>
	''' Slots 0 to 9 match ZVEI1. Slots 10 to 14 and 18 to 19 use the low indexes 2 to 9 instead.
	''' </summary>
	Public Sub InizializzaZVEI2()
		Try
			name_toneset = "ZVEI2"
			durata_tone.value = 70
			nota_gruppo.Value = 10
			nota_ripetizione.Value = 14
			tone.Add(34, 0)		'1	2400Hz
			tone.Add(13, 1)		'2	1060Hz
			tone.Add(15, 2)    	'3	1160Hz
			tone.Add(17, 3)    	'4	1270Hz
			tone.Add(20, 4)    	'5	1400Hz
			tone.Add(22, 5)    	'6	1530Hz
			tone.Add(25, 6)    	'7	1670Hz
			tone.Add(27, 7)    	'8	1830Hz
			tone.Add(30, 8)    	'9	2000Hz
			tone.Add(32, 9)    	'0	2200Hz
			tone.Add(7, 10)   	'D.T.
			tone.Add(4, 11)    	'E
			tone.Add(3, 12)
			tone.Add(2, 13)
			tone.Add(9, 14)    	'C.I.
			tone.Add(0, 15)    	'riservato
			tone.Add(0, 16)    	'riservato
			tone.Add(0, 17)    	'riservato
			tone.Add(7, 18)
			tone.Add(9, 19)
		Catch
			ControllaErrori("Sub InizializzaZVEI2 of Class StrToneSet")
		End Try
	End Sub

	''' <summary>
	''' Uses the CCIR contents as the starting point and only replaces the name.
	''' </summary>
	Public Sub InizializzaCUSTOM(ByVal nome As String)
		Try
			InizializzaCCIR()
			name_toneset = nome
		Catch
			ControllaErrori("Sub InizializzaCUSTOM of Class StrToneSet")
		End Try
	End Sub

	''' <summary>
	''' With scrivi True it rebuilds the table nometabella and writes one row for each of the first
	''' three items of strutt. Otherwise it reads every row back into the strutt item chosen by the
	''' row's ID. It returns False if any step throws.
	''' </summary>
	Public Function SalvaLeggiDBToneSet(ByRef nometabella As String, ByRef ds As DataSet, _
			ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
		Dim Cont1, Cont2, ContUb As Long
		Dim dt1 As DataTable
		Dim dr1 As DataRow
		Dim Hi_Tone, Low_Tone As String
		Dim vCollTmp As CollectionRENRILIO
		Try
			If scrivi Then
				dt1 = ClsConf.RicreaTabella(nometabella, ds)
				ClsConf.AggiungiCampo("ID", GetType(Integer), dt1)
				ClsConf.AggiungiCampo("name_toneset", GetType(String), dt1)
				ClsConf.AggiungiCampo("durata", GetType(Integer), dt1)
				ClsConf.AggiungiCampo("nota_gruppo", GetType(Integer), dt1)
				ClsConf.AggiungiCampo("nota_ripetizione", GetType(Integer), dt1)
				ClsConf.AggiungiCampo("tone_H", GetType(String), dt1)
				ClsConf.AggiungiCampo("tone_L", GetType(String), dt1)
			Else
				dt1 = ds.Tables(nometabella)
			End If

			If Not scrivi Then
				ContUb = dt1.Rows.Count - 1
			Else
				' Writing always emits exactly three rows, IDs 0 to 2, so strutt must hold at
				' least three tone sets.
				ContUb = 2
			End If
			For Cont1 = 0 To ContUb
				If scrivi Then
					dr1 = dt1.NewRow
					dr1.Item("ID") = Cont1
					' strutt is a one-based Collection, so row ID n maps to item n+1.
					dr1.Item("name_toneset") = strutt(Cont1 + 1).name_toneset
					dr1.Item("durata") = strutt(Cont1 + 1).durata_tone.Value
					dr1.Item("nota_gruppo") = strutt(Cont1 + 1).nota_gruppo.Value
					dr1.Item("nota_ripetizione") = strutt(Cont1 + 1).nota_ripetizione.Value
					' gestione Collection semplice
					vCollTmp = CType(strutt(Cont1 + 1), StrToneSet).tone
					' Flattens the tone collection into the two strings stored as tone_H and
					' tone_L. The read branch calls the same helper with False to rebuild the
					' collection.
					ClsConf.ConvertiCollectionRENRILIO(Hi_Tone, Low_Tone, vCollTmp, True)
					CType(strutt(Cont1 + 1), StrToneSet).tone = vCollTmp
					dr1.Item("tone_H") = Hi_Tone
					dr1.Item("tone_L") = Low_Tone
					dt1.Rows.Add(dr1)
				Else
					' The target is chosen by the stored ID and not by row order. Rows whose ID is
					' beyond the collection are skipped.
					Cont2 = CLng(dt1.Rows(Cont1).Item("ID"))
					If Cont2 <= strutt.Count - 1 Then
						strutt(Cont2 + 1).name_toneset = ClsConf.LeggiCampoRecordset( _
							dt1.Rows(Cont1), "name_toneset")
						strutt(Cont2 + 1).durata_tone.Value = ClsConf.LeggiCampoRecordset( _
							dt1.Rows(Cont1), "durata")
						strutt(Cont2 + 1).nota_gruppo.Value = ClsConf.LeggiCampoRecordset( _
							dt1.Rows(Cont1), "nota_gruppo")
						strutt(Cont2 + 1).nota_ripetizione.Value = ClsConf.LeggiCampoRecordset( _
							dt1.Rows(Cont1), "nota_ripetizione")
						' gestione Collection semplice
						Hi_Tone = ClsConf.LeggiCampoRecordset(dt1.Rows(Cont1), "tone_H")
						Low_Tone = ClsConf.LeggiCampoRecordset(dt1.Rows(Cont1), "tone_L")
						vCollTmp = CType(strutt(Cont2 + 1), StrToneSet).tone
						ClsConf.ConvertiCollectionRENRILIO(Hi_Tone, Low_Tone, vCollTmp, False)
						CType(strutt(Cont2 + 1), StrToneSet).tone = vCollTmp
					End If
				End If
			Next
			SalvaLeggiDBToneSet = True
		Catch
			SalvaLeggiDBToneSet = False
		End Try
	End Function

	Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Collection, _
			ByRef scrivi As Boolean)
		Dim i, IndiceTmp, Cont1 As Long
		Dim StrTmp As String
		Dim VetTmp() As Integer = {0, 1, 2}
		Dim UcTmp As New UnsignedChar
		Dim Tmp_short As New UnsignedShort
		Dim TabDecoderMax As String
		Dim TabDecoderMin As String
		Dim chr_may As String
		Dim chr_min As String
		Dim TabDecodOK As Boolean
		'-------------------------------------------------------------------------------
		'                         tone_set_tabella	
		'-------------------------------------------------------------------------------
		Try
			' numero di tono utilizzato presso ricevitore
			IndiceTmp = LocalMapSrec.cercaindy("numero_tone_set")
			If IndiceTmp <> -1 Then
				For i = 0 To 2
					' In write mode this writes the bytes 1, 2 and 3. In read mode the byte goes
					' into UcTmp and is not stored anywhere.
					UcTmp.Value = CByte(VetTmp(i) + 1)
					LocalMapSrec.ScriviLeggiByteAddr(IndiceTmp, UcTmp, scrivi)
					IndiceTmp = IndiceTmp + 1
				Next
			End If

			' nome del tone set
			IndiceTmp = LocalMapSrec.cercaindy("vett_nomi_tone_set")
			If IndiceTmp <> -1 Then
				For i = 0 To 2
					' Each name takes a fixed 8-byte field, hence the stride of 8.
					LocalMapSrec.ScriviLeggiStringaDaVisuAddr(IndiceTmp, _
						strutt(i + 1).name_toneset, 8, scrivi)
					IndiceTmp = IndiceTmp + 8
				Next
			End If

			' durata del tone set
			IndiceTmp = LocalMapSrec.cercaindy("durata_tone_set")
			If IndiceTmp <> -1 Then
				For i = 0 To 2
					' Copying the value in before the call and back out after it lets the same
					' code serve both directions.
					Tmp_short.value = strutt(VetTmp(i) + 1).durata_tone.Value
					LocalMapSrec.ScriviLeggiShortAddr(IndiceTmp, Tmp_short, scrivi)
					strutt(VetTmp(i) + 1).durata_tone.Value = Tmp_short.value
					IndiceTmp = IndiceTmp + 2
				Next
			End If

			If scrivi = True Then
				' tono_set (20 byte per ogni tone set)
				IndiceTmp = LocalMapSrec.cercaindy("definizione_tone_set")
				If IndiceTmp <> -1 Then
					For i = 0 To 2
						StrTmp = ""
						' Gestione della parte relativa ai toni	
						For Cont1 = 0 To 19
							' Each tone code becomes one character. The codes are at most 37, so
							' each fits in one byte of the 20-byte field.
							StrTmp = StrTmp & Chr(strutt(VetTmp(i) + 1).tone.Item(Cont1))
						Next
						LocalMapSrec.ScriviLeggiStringaAddr(IndiceTmp, StrTmp, 20, scrivi)
						IndiceTmp = IndiceTmp + 20
					Next
				End If

				chr_may = ""
				For i = 0 To 2
					chr_may = chr_may & Chr(strutt(VetTmp(i) + 1).nota_gruppo.Value)
				Next
				LocalMapSrec.ScriviLeggiStringa("nota_grp", chr_may, 3, scrivi)	' sulla mappa e' vero

				chr_min = ""
				For i = 0 To 2
					chr_min = chr_min & Chr(strutt(VetTmp(i) + 1).nota_ripetizione.Value)
				Next
				LocalMapSrec.ScriviLeggiStringa("nota_rip", chr_min, 3, scrivi)

				' Each of the three sets builds its own 556-character cell string and 25-character
				' increment string. These go to the rom entries numbered 0 to 2.
				TabDecodOK = strutt(1).TabellaToniDecoder(TabDecoderMax, TabDecoderMin)
				LocalMapSrec.ScriviLeggiStringa("rom_spettro_0", TabDecoderMax, 555, scrivi)
				LocalMapSrec.ScriviLeggiStringa("rom_incremento_0", TabDecoderMin, 25, scrivi)
				TabDecodOK = strutt(2).TabellaToniDecoder(TabDecoderMax, TabDecoderMin)
				LocalMapSrec.ScriviLeggiStringa("rom_spettro_1", TabDecoderMax, 555, scrivi)
				LocalMapSrec.ScriviLeggiStringa("rom_incremento_1", TabDecoderMin, 25, scrivi)
				TabDecodOK = strutt(3).TabellaToniDecoder(TabDecoderMax, TabDecoderMin)
				LocalMapSrec.ScriviLeggiStringa("rom_spettro_2", TabDecoderMax, 555, scrivi)
				LocalMapSrec.ScriviLeggiStringa("rom_incremento_2", TabDecoderMin, 25, scrivi)
			Else
				IndiceTmp = LocalMapSrec.cercaindy("definizione_tone_set")
				If IndiceTmp <> -1 Then
					For i = 0 To 2
						LocalMapSrec.ScriviLeggiStringaAddr(IndiceTmp, StrTmp, 20, scrivi)
						' Gestione della parte relativa ai toni	
						For Cont1 = 0 To 19
							' Asc turns each stored character back into the table index it came
							' from.
							strutt(i + 1).tone.Item(Cont1) = Asc( _
								Mid(StrTmp, Cont1 + 1, 1))
						Next
						IndiceTmp = IndiceTmp + 20
					Next
				End If
				LocalMapSrec.ScriviLeggiStringa("nota_grp", chr_may, 3, scrivi)	' sulla mappa e' vero
				For i = 0 To 2
					' Character i+1 of the 3-byte nota_grp field belongs to tone set i+1.
					strutt(i + 1).nota_gruppo.Value = Asc( _
						Mid(chr_may, i + 1, 1))
				Next
				LocalMapSrec.ScriviLeggiStringa("nota_rip", chr_min, 3, scrivi)
				For i = 0 To 2
					strutt(i + 1).nota_ripetizione.Value = Asc( _
						Mid(chr_min, i + 1, 1))
				Next
			End If
		Catch
			ControllaErrori("Sub WriteReadSrecord of Class StrToneSet")
		End Try
	End Sub

	Public Function VerificaTabellaDecoder(ByVal Lista As ClsError) As Boolean
		Dim vetmin, vetmax As Long
		Dim Cont1, Cont2, Cont3 As Long
		Dim chr(556) As Long
		' 255 marks a free cell, and slot numbers 0 to 17 never equal it.
		For Cont2 = 0 To 556
			chr(Cont2) = 255
		Next
		Try
			For Cont3 = 0 To 17
				' Slots whose code is 0 map to the entry "0" and are skipped, as with the reserved
				' slots 15 to 17 in the presets.
				If TabellaToni.Item(tone.item(Cont3)) <> 0 Then
					vetmin = CLng(TabDecMin.Item(tone.item(Cont3)))
					vetmax = CLng(TabDecMax.Item(tone.item(Cont3)))
					' Max values are lower than Min values, so this runs upward. For CCIR slot 0,
					' code 29 marks cells 83 to 97 with 0.
					For Cont1 = vetmax To vetmin
						If chr(Cont1) = 255 Then
							chr(Cont1) = Cont3
						Else
							' The first cell already owned by an earlier slot ends the check, with
							' one error naming the set and the slot.
							Lista.AddError(LeggiStr(20, nometabpag) & name_toneset & " " & _
								LeggiStr(22, nometabpag) & " " & CStr(Cont3) & " " & _
								LeggiStr(23, nometabpag) & " " & TabellaToni.item(tone.item(Cont3)) & _
								"  " & LeggiStr(24, nometabpag) & " " & LeggiStr(8, nometabpag), 26, 1, name_toneset, CStr(Cont3), 0)
							VerificaTabellaDecoder = False
							Exit Function
						End If
					Next
				End If
			Next
			VerificaTabellaDecoder = True
		Catch
			VerificaTabellaDecoder = False
		End Try
	End Function

	Public Function TabellaToniDecoder( _
			ByRef TabDecod As String, ByRef Incrementa As String) As Boolean
		Dim vetmin, vetmax As Long
		Dim Cont1, Cont2, Cont3 As Long
		Try
			TabDecod = ""
			' Chr(21) marks a free cell, and slot numbers 0 to 17 never equal it. Increment bytes
			' for unused slots stay Chr(0).
			For Cont3 = 1 To 556
				TabDecod = TabDecod & Chr(21)
			Next
			Incrementa = ""
			For Cont1 = 1 To 25
				Incrementa = Incrementa & Chr(0)
			Next
			For Cont2 = 0 To 17
				If CLng(TabellaToni.Item(tone.item(Cont2))) Then
					vetmin = CLng(TabDecMin.Item(tone.item(Cont2)))
					vetmax = CLng(TabDecMax.Item(tone.item(Cont2)))
					' Byte Cont2+1 gets the increment of that slot's code. For CCIR slot 0, code
					' 29 gives Chr(12).
					Mid(Incrementa, Cont2 + 1, 1) = Chr(CInt(TabDecIncr.Item( _
						tone.item(Cont2))))
					For Cont1 = vetmax To vetmin
						' On overlap it returns False with the strings only partly filled.
						' WriteReadSrecord still writes them.
						If Asc(Mid(TabDecod, Cont1 + 1, 1)) = 21 Then
							Mid(TabDecod, Cont1 + 1, 1) = Chr(Cont2)
						Else
							TabellaToniDecoder = False
							Exit Function
						End If
					Next
				End If
			Next
			TabellaToniDecoder = True
		Catch
			TabellaToniDecoder = False
		End Try
	End Function

	''' <summary>
	''' Checks every tone set of strutt in turn and stops at the first overlap. If an exception
	''' occurs, it reports it through ControllaErrori and returns the default False.
	''' </summary>
	Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
		Dim Cont1 As Long
		Dim Ris As Boolean
		Try
			For Cont1 = 0 To strutt.ToneSet.Count - 1
				Ris = strutt.ToneSet(Cont1 + 1).VerificaTabellaDecoder(Lista)
				If Ris = False Then
					ControllaValidita = False
					Exit Function
				End If
			Next

			ControllaValidita = True
		Catch
			ControllaErrori("Function ControllaValidita of Class StrToneSet")
		End Try
	End Function

	' procedura che, remunng >0 da' la possibilita' di adattare la struttura
	' caricata da file rispetto alla versione corrente del programma.
	Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
	End Sub

	' se la struttura non e' stata caricata completa, deve essere completata 
	' con valori di default caricati
	Public Sub CompatibilitaLettura()
	End Sub

End Class
