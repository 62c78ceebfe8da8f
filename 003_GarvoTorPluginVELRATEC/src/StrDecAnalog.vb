' Holds the settings of one analog selective decoder: a text string, two byte values, and parallel
' note and duration lists. It also moves sixteen such records, kept 1-based in a Collection, to
' and from a DataSet table and a MapSrec memory map. A note is stored as a position in
' ConstNoteVisu, the display table built in New, and ConstNoteScaricate maps the same position to
' the code written to the board. New adds no entries to note or durata; inizializza (or Clearall)
' adds them, and the loops here assume 22. ControllaValidita limits how often each symbolic letter
' appears, while WriteReadSrecord writes both an editable copy and a reversed, marker-framed board
' copy, then reads back the editable notes and the board durations.
Option Strict Off
Option Explicit On

Imports RenrilioLib.DB
Imports RenrilioLib.Log
Public Class StrDecAnalog

  ''' <summary>
  ''' Eight Long slots, one per symbolic letter I, J, Q, K, L, M, N and W; ControllaValidita uses
  ''' one instance for the letters' positions in ConstNoteVisu and a second for their allowed
  ''' counts.
  ''' </summary>
  Private Structure MaxIDUTPresent
    Dim i As Long
    Dim j As Long
    Dim q As Long
    Dim k As Long
    Dim l As Long
    Dim m As Long
    Dim n As Long
    Dim w As Long
  End Structure
  ''' <summary>
  ''' On write it gets a 21-character slot per decoder in "stringa_dec_analogico"; on read only the
  ''' first 20 characters of that slot come back, with Chr(0) removed.
  ''' </summary>
  Public dec_sel_str As String

  ''' <summary>
  ''' Travels as one character per decoder, at offset i, in the 16-character
  ''' "durata_prima_nota_dec_sel" string.
  ''' </summary>
  Public lung_prima_nota_dec_sel As UnsignedChar
  ''' <summary>
  ''' Travels as one character per decoder in the 16-character "dec_ack_analogico" string.
  ''' </summary>
  Public ferma_cicli_enc_n As UnsignedChar

  ''' <summary>
  ''' Each entry is an index into ConstNoteVisu, not a character; the first 0 (the blank " ") marks
  ''' where the notes end when they are written to the board.
  ''' </summary>
  Public note As CollectionRENRILIO
  ''' <summary>
  ''' Parallel to note: entry n is the duration of note n, and it is reversed together with the
  ''' notes in the board copy.
  ''' </summary>
  Public durata As CollectionRENRILIO

  ''' <summary>
  ''' Index to display character, 32 entries (0 to 31), filled in New and searched by
  ''' ReturnPositionCarVisu.
  ''' </summary>
  Public ConstNoteVisu As CollectionRENRILIO
  ''' <summary>
  ''' Index to board code, aligned position by position with ConstNoteVisu, so a note index can be
  ''' looked up directly.
  ''' </summary>
  Public ConstNoteScaricate As CollectionRENRILIO


  Public Sub New()
    Dim copydec() As Long
    Dim consNote() As String
    Dim i As Long


    ' The position in this array is the value stored in note; for example "A" is at 11 and "X" at
    ' 20.
    consNote = New String() {" ", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "A", "B", "C", "D", "E", "F", "Y", "U", "G", "X", "Z", "I", "J", "Q", "K", "L", "M", "N", "W", "H", "S"} 'costante visualizzazione
    ' Same length and order as consNote, so entry i is the board code for display character i: "0"
    ' (index 10) gives 0, "A" (11) gives 10, and both "X" (20) and "Z" (21) give 20.
    copydec = New Long() {255, 1, 2, 3, 4, 5, 6, 7, 8, 9, 0, 10, 11, 12, 13, 14, 15, 16, 17, 18, 20, 20, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}

    ConstNoteVisu = New CollectionRENRILIO
    ConstNoteScaricate = New CollectionRENRILIO

    'carica vettore note visualizzazione
    ConstNoteVisu.Clearall()

    For i = 0 To UBound(consNote)
      ' The key is the index as text, so the two tables map index to value.
      ConstNoteVisu.Add(consNote(i), CType(i, String))
    Next

    'carica vettore note da scaricare
    ConstNoteScaricate.Clearall()

    For i = 0 To UBound(copydec)
      ConstNoteScaricate.Add(copydec(i), CType(i, String))
    Next

    note = New CollectionRENRILIO
    durata = New CollectionRENRILIO

    ' Each instance gets its own byte holders, so ClonaDecAn copies .Value rather than sharing the
    ' objects.
    lung_prima_nota_dec_sel = New UnsignedChar
    ferma_cicli_enc_n = New UnsignedChar

  End Sub

  '***************************************************
  'FUNZIONE     : ClonaDecAn
  'INPUT        : Collection Destinazione,Indice Originale,Indice Destinazione
  'OUTPUT       : N_A
  'DATA         : 01/06/07
  '***************************************************
  Public Sub ClonaDecAn(ByVal Destinazione As Collection, ByVal IndiceOriginale As Long, ByVal IndiceDestinazione As Long)
    Dim i As Long
    Try
      ' The indexes are 0-based, but a VB Collection is 1-based, hence the +1 on both sides; both
      ' records live in the same collection.
      Destinazione(IndiceDestinazione + 1).dec_sel_str = Destinazione(IndiceOriginale + 1).dec_sel_str
      Destinazione(IndiceDestinazione + 1).lung_prima_nota_dec_sel.Value = Destinazione(IndiceOriginale + 1).lung_prima_nota_dec_sel.Value
      Destinazione(IndiceDestinazione + 1).ferma_cicli_enc_n.Value = Destinazione(IndiceOriginale + 1).ferma_cicli_enc_n.Value

      ' Copies exactly 22 notes and durations, so both records must already hold at least 22
      ' entries (see Clearall).
      For i = 0 To 21
        Destinazione(IndiceDestinazione + 1).note.Item(i) = Destinazione(IndiceOriginale + 1).note.Item(i)
        Destinazione(IndiceDestinazione + 1).durata.Item(i) = Destinazione(IndiceOriginale + 1).durata.Item(i)
      Next

    Catch
      ' Anything copied before the failing step stays copied; the error is only reported.
      ControllaErrori("Sub ClonaDecAn of Class StrDecAnalog")
    End Try
  End Sub

  Public Sub Clearall()
    ' 22 is the note count that every fixed loop in this class (0 to 21) relies on.
    inizializza(22)
  End Sub

  ''' <summary>
  ''' Resets the scalar fields, then rebuilds note and durata with numnote zero entries each, so
  ''' every note becomes the blank index 0.
  ''' </summary>
  Public Sub inizializza(ByVal numnote As Long)
    Dim j As Integer
    Try


      dec_sel_str = ""
      lung_prima_nota_dec_sel.Value = 0
      ferma_cicli_enc_n.Value = 0

      ' Clearing first keeps the entry count at exactly numnote instead of adding to the old
      ' entries.
      note.Clearall()
      durata.Clearall()

      For j = 0 To numnote - 1
        note.Add(0, j)
        durata.Add(0, j)
      Next

    Catch
      ControllaErrori("Sub inizializza of Class StrDecAnalog")
    End Try
  End Sub

  ''' <summary>
  ''' Linear search of ConstNoteVisu; if car is absent or an error occurs, the function falls
  ''' through and returns 0, the index of the blank.
  ''' </summary>
  Private Function ReturnPositionCarVisu(ByVal car As String) As Long
    Dim j As Long
    Try
      For j = 0 To ConstNoteVisu.Count() - 1

        If ConstNoteVisu.Item(j) = car Then
          Return j
        End If
      Next
    Catch
      ControllaErrori("Function ReturnPositionCarVisu of Class StrDecAnalog")
    End Try
  End Function

  '***********************************************************************************************************************************
  'FUNZIONE     : DecAnalogProgrammato
  'NOTE         : VERIFICA che il Dec Analogico passato come parametrio sia programmato o meno 
  '-----------------------------------------------------------------------------------------------------
  'Versione             Data           Descrizione
  '1.0.0                03.07.06       Commento
  '***********************************************************************************************************************************
  Public Function DecAnalogProgrammato(ByVal NumDec As Long, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
    Try
      ' A decoder counts as programmed only when its first note is not the blank index 0; NumDec
      ' is 0-based, hence the +1. On an exception the result stays False.
      If strutt.dec_analogici(NumDec + 1).note.Item(0) = 0 Then
        DecAnalogProgrammato = False
      Else
        DecAnalogProgrammato = True
      End If
    Catch
      ControllaErrori("Function DecAnalogProgrammato of Class StrDecAnalog")
    End Try
  End Function


  '**************************************************************
  'FUNZIONE     : ControllaValidita()
  'INPUT        : ClsError Lista
  '               cassetto strutt
  'OUTPUT       : boolean
  'NOTE         : ---
  'DATA         : 02/04/06
  '
  'Modifica del 21/06/06
  '--->sono stati caricati gli identificatori delle note in variabili locali
  '**************************************************************
  Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
    Dim i As Long
    Dim j As Long

    Dim errore As Boolean

    Dim stringanumerocar As String

    Dim PosIdentCarSimboliciNote As MaxIDUTPresent
    Dim IdentCarSimboliciNote As MaxIDUTPresent

    Dim position_car_seleng As Long

    i = 0
    errore = True
    Try
      '*************************************************************
      'ESTRAPOLAZIONE DEGLI INDICI DEI CARATTERI IMPORTANTI
      '*************************************************************
      PosIdentCarSimboliciNote.i = ReturnPositionCarVisu("I")
      PosIdentCarSimboliciNote.j = ReturnPositionCarVisu("J")
      PosIdentCarSimboliciNote.q = ReturnPositionCarVisu("Q")
      PosIdentCarSimboliciNote.k = ReturnPositionCarVisu("K")
      PosIdentCarSimboliciNote.l = ReturnPositionCarVisu("L")
      PosIdentCarSimboliciNote.m = ReturnPositionCarVisu("M")
      PosIdentCarSimboliciNote.n = ReturnPositionCarVisu("N")
      PosIdentCarSimboliciNote.w = ReturnPositionCarVisu("W")
      position_car_seleng = ReturnPositionCarVisu("S")

      ' The allowed count for each letter comes from ContaNumeroCaratteri applied to the matching
      ' strutt.parametri field.
      IdentCarSimboliciNote.i = ContaNumeroCaratteri(strutt.parametri.i)
      IdentCarSimboliciNote.j = ContaNumeroCaratteri(strutt.parametri.j)
      IdentCarSimboliciNote.q = ContaNumeroCaratteri(strutt.parametri.q)
      IdentCarSimboliciNote.k = ContaNumeroCaratteri(strutt.parametri.k)
      IdentCarSimboliciNote.l = ContaNumeroCaratteri(strutt.parametri.l)
      IdentCarSimboliciNote.m = ContaNumeroCaratteri(strutt.parametri.m)
      IdentCarSimboliciNote.n = ContaNumeroCaratteri(strutt.parametri.n)
      IdentCarSimboliciNote.w = ContaNumeroCaratteri(strutt.parametri.w)

      '*************************************************************
      'controlli di validita dei dati
      '*************************************************************
      For i = 0 To 15 'numero
        ' Each note index becomes one character through Chr, so the string is a byte-per-note
        ' image of the list, not its display text.
        stringanumerocar = ""

        ' Runs over every stored entry, including the blanks after the last note.
        For j = 0 To CType(strutt.dec_analogici(i + 1).note.Count() - 1, Long)
          stringanumerocar = stringanumerocar & Chr(strutt.dec_analogici(i + 1).note.Item(j))
        Next j
        '*************************************************************
        'CONTROLLI DI VALIDITA DEL NUMERO DI VOLTE CHE L'IDENTIFICATORE PUO' ESSERE PRESENTE NELLA PRIMA NOTA 
        '*************************************************************
        j = 0
        ' An error is raised only when the letter's result is strictly greater than its allowed
        ' count, so reaching the limit is accepted.
        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.i) > IdentCarSimboliciNote.i Then
          errore = False
          ' The message joins three localized texts with the 1-based decoder number and the
          ' letter; the last argument tags the entry with the 0-based decoder index.
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " I :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If

        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.j) > IdentCarSimboliciNote.j Then
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " J :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If

        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.q) > IdentCarSimboliciNote.q Then
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " Q :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If

        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.k) > IdentCarSimboliciNote.k Then
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " K :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If

        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.l) > IdentCarSimboliciNote.l Then
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " L :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If

        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.m) > IdentCarSimboliciNote.m Then
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " M :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If

        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.n) > IdentCarSimboliciNote.n Then
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " N :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If

        If TrovaNumeroCaratteri(stringanumerocar, PosIdentCarSimboliciNote.w) > IdentCarSimboliciNote.w Then
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " W :" & LeggiStr(0, "PagErrori"), 3, 1, CType(i, String))
        End If
        '*************************************************************
        'segnano errori i decoder analogici che presentano formattazioni della definizione del simbolo errati
        '*************************************************************
        If TrovaNumeroCaratteri(stringanumerocar, position_car_seleng) > 2 Then
          ' "S" has a fixed limit of 2 rather than one from strutt.parametri, and its message adds
          ' localized text 26.
          errore = False
          Lista.AddError(LeggiStr(2, "PagErrori") & " " & CLng(1 + i) & " " & LeggiStr(1, "PagErrori") & " S :" & LeggiStr(0, "PagErrori") & " (" & LeggiStr(26, "PagErrori") & ")", 3, 1, CType(i, String))
        End If
        '*************************************************************
        'controlli di validita dei dati
        '*************************************************************
      Next
    Catch
      ' After an exception the flag keeps whatever value it had reached, so a partial check can
      ' still return True.
      ControllaErrori("Function ControllaValidita of Class StrDecAnalog")
    End Try
    '*************************************************************
    'restituisce l'errore complessivo di programmazione
    '*************************************************************
    Return errore
  End Function

  Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
  End Sub

  Public Sub CompatibilitaLettura()
  End Sub


  '*************************************************************************************************************************************************************
  'FUNZIONE     : SalvaLeggiDBDecAnalog
  'DESCRIZIONE  :  INPUT:   nometabella (nometabella salvata nel db)
  '                   ds  (dataset dove crerare la tabella con nome=nometabella)
  '                   strutt (variabile di appoggio per leggere o scrivere il dato)
  '              OUTPUT: restituisce True se la routine e' andata a buon fine,falso se se e' verificato qualche problema
  '
  '-----------------------------------------------------------------------------------------------------------------------
  '   DATA CREAZIONE
  '   11.09.06
  '**************************************************************************************************************************************************************
  Public Function SalvaLeggiDBDecAnalog(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
    Dim x As Long
    Dim r As DataRow
    Dim dtb As DataTable
    Dim note_H, note_L As String

    Dim NumeroRecord As Long

    Dim idrif As Long

    Try
      If scrivi Then 'scrivo tabella ds

        ' The table is recreated, so a save replaces the old rows instead of merging with them.
        dtb = ClsConf.RicreaTabella(nometabella, ds)

        ClsConf.AggiungiCampo("ID", GetType(Integer), dtb)
        ClsConf.AggiungiCampo("lung_prima_nota", GetType(Integer), dtb)
        ClsConf.AggiungiCampo("ferma_cicli_enc_n", GetType(Integer), dtb)
        ClsConf.AggiungiCampo("dec_sel_str", GetType(String), dtb)

        ' note and durata are each stored as two strings, split by ConvertiCollectionRENRILIO in
        ' write mode and joined back in read mode.
        ClsConf.AggiungiCampo("note_H", GetType(String), dtb)
        ClsConf.AggiungiCampo("note_L", GetType(String), dtb)

        ClsConf.AggiungiCampo("durata_H", GetType(String), dtb)
        ClsConf.AggiungiCampo("durata_L", GetType(String), dtb)

      Else
        dtb = ds.Tables(nometabella)
      End If

      If scrivi = False Then
        ' Reading walks every row present, whereas writing always produces exactly 16 rows (IDs 0
        ' to 15).
        NumeroRecord = dtb.Rows.Count - 1
      Else
        NumeroRecord = 15
      End If

      For x = 0 To NumeroRecord
        If scrivi = True Then
          r = dtb.NewRow

          ' ID keeps the 0-based decoder index, so reading does not depend on row order.
          r("ID") = x

          r("dec_sel_str") = strutt.Item(x + 1).dec_sel_str
          r("ferma_cicli_enc_n") = strutt.Item(x + 1).ferma_cicli_enc_n.Value
          r("lung_prima_nota") = strutt.Item(x + 1).lung_prima_nota_dec_sel.Value

          ClsConf.ConvertiCollectionRENRILIO(note_H, note_L, strutt.Item(x + 1).note, True)

          r("note_H") = note_H
          r("note_L") = note_L

          ' note_H and note_L are reused as scratch variables for the duration strings.
          ClsConf.ConvertiCollectionRENRILIO(note_H, note_L, strutt.Item(x + 1).durata, True)

          r("durata_H") = note_H
          r("durata_L") = note_L

          dtb.Rows.Add(r)

        Else
          ' The row's ID chooses the target record, so rows may be in any order; a row whose ID is
          ' at or beyond strutt.Count is skipped.
          idrif = dtb.Rows.Item(x).Item("ID")
          If idrif <= strutt.Count - 1 Then


            strutt.Item(idrif + 1).dec_sel_str = ClsConf.LeggiCampoRecordset(dtb.Rows.Item(x), "dec_sel_str")
            strutt.Item(idrif + 1).ferma_cicli_enc_n.Value = ClsConf.LeggiCampoRecordset(dtb.Rows.Item(x), "ferma_cicli_enc_n")
            strutt.Item(idrif + 1).lung_prima_nota_dec_sel.Value = ClsConf.LeggiCampoRecordset(dtb.Rows.Item(x), "lung_prima_nota")

            ClsConf.ConvertiCollectionRENRILIO(CStr(ClsConf.LeggiCampoRecordset(dtb.Rows.Item(x), "note_H")), CStr(ClsConf.LeggiCampoRecordset(dtb.Rows.Item(x), "note_L")), strutt.Item(idrif + 1).note, False)

            ClsConf.ConvertiCollectionRENRILIO(CStr(ClsConf.LeggiCampoRecordset(dtb.Rows.Item(x), "durata_H")), CStr(ClsConf.LeggiCampoRecordset(dtb.Rows.Item(x), "durata_L")), strutt.Item(idrif + 1).durata, False)

          End If
        End If
      Next x

      ' Reached only if every row was handled without an exception.
      SalvaLeggiDBDecAnalog = True
    Catch
      ControllaErrori("Function SalvaLeggiDBDecAnalog of Class StrDecAnalog")
      SalvaLeggiDBDecAnalog = False
    End Try
  End Function

  ''' <summary>
  ''' The direction is chosen by scrivi. Note that strutt is used only for its symbol parameters,
  ''' while the record data comes from localstrutt.
  ''' </summary>
  Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef localstrutt As Collection, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)

    Dim i As Long 'dec analogico considerato
    Dim j As Long
    Dim k As Long
    Dim l As Long
    Dim n As Long


    Dim locNote As New CollectionRENRILIO 'collection posizione carattere
    Dim locDurata As New CollectionRENRILIO 'collection posizione carattere

    Dim stringa_dec_analogico As String

    Dim AppoFirmware As String
    Dim AppoVisu As String

    Dim locarray_dec_analogico As String
    Dim locarray_durate As String

    Dim locstringa As String


    Dim dec_sel_dec_selettivo_indy As Long
    Dim dec_sel_dec_selettivo_lungh_indy As Long
    Dim dec_sel_dec_selettivo_stato_indy As Long


    ' These three values build the 32-bit position masks for H, Z and S; new holders are created
    ' once and reset to 0 for each decoder.
    Dim Variabile_lavoro_analog_w As UnsignedLong
    Variabile_lavoro_analog_w = New UnsignedLong

    Dim Variabile_lavoro_analog_ack As UnsignedLong
    Variabile_lavoro_analog_ack = New UnsignedLong

    Dim Variabile_lavoro_analog_m As UnsignedLong
    Variabile_lavoro_analog_m = New UnsignedLong

    Try

      If scrivi Then 'scrive locstrutt su MEscita
        '*******************************************************************************************
        '*******************************************************************************************
        'scrive lo stato delle note selettive

        AppoVisu = ""
        AppoFirmware = ""
        For i = 0 To 15
          ' The length 21 * 16 passed below expects 21 characters per decoder, so decoder i
          ' occupies characters i*21+1 to i*21+21.
          AppoVisu = AdeguaStringaVisuxFirm(CStr(localstrutt.Item(i + 1).dec_sel_str), 21, 21)

          AppoFirmware = AppoFirmware & AppoVisu

        Next i


        'note_fermaciclio
        LocalMapSrec.ScriviLeggiStringaDaVisu("stringa_dec_analogico", AppoFirmware, 21 * 16, scrivi)

        'scrive la durata prima nota dello stato selettivo
        AppoVisu = ""
        For i = 0 To 15
          ' One byte per decoder, in decoder order; the read side takes character i+1 back through
          ' Asc.
          AppoVisu = AppoVisu & Chr(localstrutt.Item(i + 1).lung_prima_nota_dec_sel.Value)
        Next i
        LocalMapSrec.ScriviLeggiStringa("durata_prima_nota_dec_sel", AppoVisu, 16, scrivi)


        AppoFirmware = ""
        For i = 0 To 15
          AppoFirmware = AppoFirmware & Chr(localstrutt.Item(i + 1).ferma_cicli_enc_n.Value)
        Next i
        LocalMapSrec.ScriviLeggiStringa("dec_ack_analogico", AppoFirmware, 16, scrivi)

        'scrive la parte array dei dec analogici in MEscita
        '****************************************************************************
        '****************************************************************************
        'genera stringa decanalogici x scrivere su MEscita in banda N
        locarray_dec_analogico = ""
        For i = 0 To 15

          ' Each 25-byte block is a leading Chr(16), the 22 note indices and two trailing zero
          ' bytes. The read side skips the leading byte, so note n of decoder i is at character
          ' 25*i+n+2.
          locarray_dec_analogico = locarray_dec_analogico & Chr(16) 'stringa dec analogico

          ' This editable copy keeps the raw ConstNoteVisu indices, letters included, so the notes
          ' can be read back unchanged.
          For n = 0 To 21
            locarray_dec_analogico = locarray_dec_analogico & Chr(localstrutt.Item(i + 1).note.Item(n))
          Next n

          locarray_dec_analogico = locarray_dec_analogico & Chr(0) 'prima nota variabile

          locarray_dec_analogico = locarray_dec_analogico & Chr(0) 'numnote+durdect

        Next i

        'scrive stringa note in banda N
        LocalMapSrec.ScriviLeggiStringa("prg_dec_selettiva", locarray_dec_analogico, 16 * 25, scrivi)
        '****************************************************************************
        '****************************************************************************


        'genera stringa per scrivere durate su MEscita in banda N
        locarray_durate = ""


        For i = 0 To 15

          ' 22 durations plus three zero bytes make 25 per decoder, matching the 16 * 25 length.
          For n = 0 To 21
            locarray_durate = locarray_durate & Chr(localstrutt.Item(i + 1).durata.Item(n))
          Next n


          locarray_durate = locarray_durate & Chr(0)
          locarray_durate = locarray_durate & Chr(0)
          locarray_durate = locarray_durate & Chr(0)

        Next i
        'scrive stringa durate in banda N
        LocalMapSrec.ScriviLeggiStringa("prg_durata_selettiva", locarray_durate, 16 * 25, scrivi)

        '*******************************************************************************************

        'genera stringa note per MEscita----> dec_seleng
        '*******************************************************************************************

        dec_sel_dec_selettivo_indy = LocalMapSrec.cercaindy("dec_sel_visu")
        ' These are base addresses of three arrays of 4-byte values, one per decoder, and they
        ' advance by 4 after each decoder.
        dec_sel_dec_selettivo_lungh_indy = LocalMapSrec.cercaindy("dec_sel_visu_chiamato")
        dec_sel_dec_selettivo_stato_indy = LocalMapSrec.cercaindy("dec_sel_visu_stato")

        locstringa = ""
        locarray_durate = ""

        For i = 0 To 15


          ' The clone is worked on so that the substitutions below do not alter the stored notes.
          localstrutt.Item(i + 1).note.Clona(locNote) 'copia temp note
          '***************************************************************************
          'crezione array locale
          'memorizzazione posizione caratteri speciali nelle note
          Variabile_lavoro_analog_w.value = 0
          Variabile_lavoro_analog_ack.value = 0
          Variabile_lavoro_analog_m.value = 0
          For j = 0 To locNote.Count() - 1
            If locNote.Item(j) = ReturnPositionCarVisu("H") Then
              ' Note position j sets bit 30-j, so positions 0 to 21 map to bits 30 down to 9; for
              ' example, an H at position 0 adds 1073741824 and one at position 21 adds 512.
              Variabile_lavoro_analog_w.value = Variabile_lavoro_analog_w.value + 2 ^ (30 - j)
            End If
            If locNote.Item(j) = ReturnPositionCarVisu("Z") Then
              Variabile_lavoro_analog_ack.value = Variabile_lavoro_analog_ack.value + 2 ^ (30 - j)
            End If
            If locNote.Item(j) = ReturnPositionCarVisu("S") Then
              Variabile_lavoro_analog_m.value = Variabile_lavoro_analog_m.value + 2 ^ (30 - j)
            End If
          Next j
          '***************************************************************************
          'modificare per riconoscimento inizio-fine excursion
          locNote.RemplaceVal(ReturnPositionCarVisu("H"), ReturnPositionCarVisu("X"))
          ' Once their positions are saved in the masks, H, Z and S are all turned into X, which
          ' maps to board code 20.
          locNote.RemplaceVal(ReturnPositionCarVisu("Z"), ReturnPositionCarVisu("X"))
          locNote.RemplaceVal(ReturnPositionCarVisu("S"), ReturnPositionCarVisu("X"))

          ' The Z mask goes to "dec_sel_visu", the H mask to "dec_sel_visu_chiamato" and the S
          ' mask to "dec_sel_visu_stato".
          LocalMapSrec.ScriviLeggiLongAddr(dec_sel_dec_selettivo_indy, Variabile_lavoro_analog_ack, scrivi)
          LocalMapSrec.ScriviLeggiLongAddr(dec_sel_dec_selettivo_lungh_indy, Variabile_lavoro_analog_w, scrivi)
          LocalMapSrec.ScriviLeggiLongAddr(dec_sel_dec_selettivo_stato_indy, Variabile_lavoro_analog_m, scrivi)


          dec_sel_dec_selettivo_indy = dec_sel_dec_selettivo_indy + 4
          dec_sel_dec_selettivo_lungh_indy = dec_sel_dec_selettivo_lungh_indy + 4
          dec_sel_dec_selettivo_stato_indy = dec_sel_dec_selettivo_stato_indy + 4


          ' modifica in scrittura degli identificatori
          SostituisciLettera(locNote, ConstNoteVisu, "I", strutt.parametri.i)
          ' Each symbolic letter is handed to SostituisciLettera together with the matching
          ' strutt.parametri field; this happens after the masks and X substitution and before the
          ' count of notes.
          SostituisciLettera(locNote, ConstNoteVisu, "J", strutt.parametri.j)
          SostituisciLettera(locNote, ConstNoteVisu, "Q", strutt.parametri.q)
          SostituisciLettera(locNote, ConstNoteVisu, "K", strutt.parametri.k)
          SostituisciLettera(locNote, ConstNoteVisu, "L", strutt.parametri.l)
          SostituisciLettera(locNote, ConstNoteVisu, "M", strutt.parametri.m)
          SostituisciLettera(locNote, ConstNoteVisu, "N", strutt.parametri.n)
          SostituisciLettera(locNote, ConstNoteVisu, "W", strutt.parametri.w)


          '*************************************************************
          'determino il numero di note da scaricare su scheda
          j = locNote.Count()

          ' j becomes the number of notes before the first blank (0); if no blank is found it
          ' stays at the full count, 22.
          For k = 1 To locNote.Count()
            If locNote.Item(k - 1) = 0 Then
              j = k - 1
              Exit For
            End If
          Next

          '*************************************************************
          'determino la scrittura della prima nota
          If j <> 0 Then
            ' A decoder with notes opens with Chr(21), while an empty decoder (j = 0) opens with
            ' Chr(255); the duration block always opens with Chr(1).
            locstringa = locstringa & Chr(21)
          Else
            locstringa = locstringa & Chr(255)
          End If

          locarray_durate = locarray_durate & Chr(1)
          '*************************************************************
          'determino la scrittura delle note a partire dalla posizione j
          If j <> 0 Then
            For k = 0 To j - 1
              ' Notes are emitted last-first (k = 0 takes note j-1) and translated through
              ' ConstNoteScaricate; durations follow the same reversed order.
              AppoVisu = Chr(ConstNoteScaricate.Item(locNote.Item(j - 1 - k)))
              ' A board code of 15 is written as 21 instead.
              If Asc(Mid(AppoVisu, 1, 1)) = 15 Then AppoVisu = Chr(21)
              locstringa = locstringa & AppoVisu
              locarray_durate = locarray_durate & Chr(localstrutt.Item(i + 1).durata.Item(j - 1 - k))
            Next k
          End If
          '*************************************************************
          'determino la scrittura della fine e la riempi
          If j <> 0 Then
            ' Each block ends with a closing marker (Chr(21), or Chr(255) when empty) plus
            ' Chr(255), and the duration block with two Chr(1).
            locstringa = locstringa & Chr(21)
          Else
            locstringa = locstringa & Chr(255)
          End If
          locstringa = locstringa & Chr(255)

          locarray_durate = locarray_durate & Chr(1)
          locarray_durate = locarray_durate & Chr(1)

          '*************************************************************

          locstringa = InsCarRepeat(locstringa, CStr(Chr(255)), locNote.Count() - j)
          ' Filling with Count - j characters brings each block to 25 when there are 22 notes. For
          ' notes "1","2" (j = 2) the note block is 21, 2, 1, 21, 255 followed by twenty 255s, and
          ' the duration block is 1, dur(1), dur(0), 1, 1 followed by twenty zeros.
          locarray_durate = InsCarRepeat(locarray_durate, CStr(Chr(0)), locNote.Count() - j)

        Next i

        '*************************************************************
        'scrive sulla mappa per dichiarare lo stato di programmato per il device
        LocalMapSrec.ScriviLeggiStringa("dec_selettiva", locstringa, 16 * 25, scrivi)
        ' Both board strings hold 16 blocks of 25 bytes, in decoder order.
        LocalMapSrec.ScriviLeggiStringa("durata_selettiva", locarray_durate, 16 * 25, scrivi)
        '*************************************************************
      Else
        '***************************************************************************************
        'legge note analogici speciali
        stringa_dec_analogico = ""
        'note_fermaciclio
        LocalMapSrec.ScriviLeggiStringaDaVisu("stringa_dec_analogico", stringa_dec_analogico, 21 * 16, scrivi)

        For i = 0 To 15
          ' Only 20 of the 21 characters in each slot are read back, and embedded Chr(0) are
          ' dropped.
          localstrutt.Item(i + 1).dec_sel_str = Replace(Mid(stringa_dec_analogico, i * 21 + 1, 20), Chr(0), "", 1)
        Next i


        'legge la durata prima nota dello stato selettivo
        AppoVisu = ""
        LocalMapSrec.ScriviLeggiStringa("durata_prima_nota_dec_sel", AppoVisu, 16, scrivi)
        For i = 0 To 15
          ' Asc of character i+1 restores decoder i's byte.
          localstrutt.Item(i + 1).lung_prima_nota_dec_sel.Value = Asc(Mid(AppoVisu, i + 1, 1))
        Next i

        AppoFirmware = ""
        LocalMapSrec.ScriviLeggiStringa("dec_ack_analogico", AppoFirmware, 16, scrivi)
        For i = 0 To 15
          localstrutt.Item(i + 1).ferma_cicli_enc_n.Value = Asc(Mid(AppoFirmware, i + 1, 1))
        Next i

        'legge array note definite definizione fine note
        '***************************************************************************************
        '***************************************************************************************

        locarray_dec_analogico = ""
        ' The notes come from the editable "prg_dec_selettiva" copy, not from the translated board
        ' copy, so letters and H/Z/S keep their original indices.
        For i = 0 To 15
          'scrive nota visualizzazione da prg fw in banda M dec analogici standard
          LocalMapSrec.ScriviLeggiStringa("prg_dec_selettiva", locarray_dec_analogico, 25 * 16, scrivi)


          For n = 0 To 21
            ' The +1+1 skips the Chr(16) leading byte at the start of each 25-byte block.
            localstrutt.Item(i + 1).note.Item(n) = Asc(Mid(locarray_dec_analogico, 25 * i + n + 1 + 1, 1))
          Next n

        Next i


        '*************************************************************************************************************
        '*************************************************************************************************************

        locarray_durate = ""
        ' The durations are read from the board copy, so this must follow the note read: the note
        ' count found below decides where each duration sits.
        LocalMapSrec.ScriviLeggiStringa("durata_selettiva", locarray_durate, 16 * 25, scrivi)
        For i = 0 To 15

          ' l is the position of the first blank note, the same value as j on write; -1 (no blank)
          ' means all 22 notes are in use.
          l = CType(localstrutt.Item(i + 1).note.FindCar(0), Long)

          If l = -1 Then
            l = 22
          End If

          For n = 0 To l - 1
            ' This undoes the write-side reversal: duration n sits at block offset l - n after the
            ' leading Chr(1). With l = 2, durata(0) is read from offset 2 and durata(1) from
            ' offset 1.
            localstrutt.Item(i + 1).durata.Item(n) = Asc(Mid(locarray_durate, i * 25 + (l - n) + 1, 1))
          Next n

        Next i
        '*************************************************************************************************************
        '*************************************************************************************************************

      End If
    Catch
      ControllaErrori("Sub WriteReadSrecord of Class StrDecAnalog")
    End Try
  End Sub

End Class
