' Keeps one code per menu slot and moves those codes between a DataSet table and a MapSrec memory
' map. inizializza fills the slots with defaults, and SalvaLeggiDBMenuImp saves or restores them
' by row ID. WriteReadSrecord encodes them in the map as three things: a per-slot variable index
' chosen through the parallel arrays MatrMenu and Tab_Menu_Impost, the raw code byte, and a
' two-character enable mask. The variable names come from a StrMsgOp passed in, so its
' Tabella_Strin must already be loaded. The write paths index slots 0 to 9, so at least ten slots
' must exist.
Imports RenrilioLibrary
Imports GarvoTor.ModulePrinc
Imports GarvoTor.MappaPesi

Public Class StrMenu
    'classe contenente tutti i dati che vengono poi inviati alla centralina

    'Impostazioni Menu
    Public MenuImpostazioni As CollectionRENRILIO

    Public Tab_Menu_Impost() As Integer = {11, 18, 39, 41, 66, 75, 78, 85, 87, 89}
    Public Tab_Menu_Conversion() As Integer = {16, 23, 45, 47, 72, 82, 85, 92, 94, 96}
    ''' <summary>
    ''' MatrMenu and Tab_Menu_Impost are read in parallel: when a slot's code equals MatrMenu(k),
    ''' Tab_Menu_Impost(k) is the index into StrMsgOp.Tabella_Strin of the variable whose map index
    ''' is written for that slot.
    ''' </summary>
    Public MatrMenu() As Integer = {197, 205, 202, 203, 103, 209, 210, 89, 88, 90}

#Region "Specifiche Classe"

#End Region

#Region "Costruttore"

    'istanza classi derivate
    Public Sub New()
        MenuImpostazioni = New CollectionRENRILIO
    End Sub

#End Region

#Region "Metodi"


    ''' <summary>
    ''' Rebuilds the slot list from scratch with numeromenu entries: slots 0 to 2 get the preset
    ''' codes 202, 203 and 103, all present in MatrMenu, and the rest get 0; numeromenu must be at
    ''' least 10 for the save and map-write loops.
    ''' </summary>
    Public Sub inizializza(ByVal numeromenu As Long)
        Try
            Clearall()

            For indice As Long = 0 To numeromenu - 1
                Select Case indice
                    Case 0 : MenuImpostazioni.Add(202, indice)
                    Case 1 : MenuImpostazioni.Add(203, indice)
                    Case 2 : MenuImpostazioni.Add(103, indice)
                    Case Else : MenuImpostazioni.Add(0, indice)
                End Select
            Next
        Catch
            Program.ControllaErrori("Sub inizializza of Class StrMenu")
        End Try
    End Sub

    Public Sub Clearall()
        MenuImpostazioni.Clearall()
    End Sub

    ''' <summary>
    ''' Writing recreates the table and adds rows ID 0 to 9 from slots 0 to 9; reading walks every
    ''' existing row and puts its Menu value in the slot named by its ID, so row order does not
    ''' matter.
    ''' </summary>
    Public Function SalvaLeggiDBMenuImp(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean
        'scrive il menu impostazioni nel DB
        SalvaLeggiDBMenuImp = True
        Try
            Dim dt As DataTable
            Dim indice As Long
            Dim dr As DataRow
            Dim indiceDB As Long
            If scrivi Then
                If csDebug Then System.Console.WriteLine("ClsStrumenti: Entrato scrittura " & nometabella)
                dt = ClsConf.RicreaTabella(nometabella, ds)
                'impostazioni del DB
                ClsConf.AggiungiCampo("ID", GetType(Integer), dt)
                ClsConf.AggiungiCampo("Menu", GetType(Integer), dt)
            Else
                If csDebug Then System.Console.WriteLine("ClsStrumenti: Entrato lettura " & nometabella)
                dt = ds.Tables(nometabella)
            End If
            Dim indicefine As Long
            If Not scrivi Then
                indicefine = dt.Rows.Count - 1
            Else
                indicefine = 9
            End If
            For indice = 0 To indicefine
                If scrivi Then
                    dr = dt.NewRow
                    dr.Item("ID") = indice
                    dr.Item("Menu") = MenuImpostazioni.Item(indice)
                    dt.Rows.Add(dr)
                Else
                    indiceDB = dt.Rows(indice).Item("ID")
                    ' IDs at or beyond the slot count are skipped, e.g. ID 12 when there are ten
                    ' slots.
                    If indiceDB < MenuImpostazioni.Count Then
                        MenuImpostazioni.Item(indiceDB) = ClsConf.LeggiCampoRecordset(dt.Rows(indice), "Menu")
                    End If
                End If
            Next
            SalvaLeggiDBMenuImp = True
        Catch
            Program.ControllaErrori("Function SalvaLeggiDBMenuImp of Class StrMenu")
            ' Any exception is reported through ControllaErrori and the caller gets False.
            SalvaLeggiDBMenuImp = False
        End Try
    End Function

    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As StrMsgOp, ByRef scrivi As Boolean)
        Dim indy_MenuImpostazioni As Long = -1
        Dim indy_azione_menu As Long = -1
        Dim Cont1 As Long
        Dim Cont2 As Long
        Dim tempmenudata As New UnsignedShort
        Dim MenuData As New UnsignedChar
        Dim Menustr As String
        Try
            If scrivi Then
                ' The address table is ten 2-byte entries starting at the map index of
                ' indy_str_menu; if that name is not found (-1) the whole table is skipped.
                indy_MenuImpostazioni = LocalMapSrec.cercaindy("indy_str_menu")
                If indy_MenuImpostazioni <> -1 Then
                    For cont1 = 0 To 9 ' 10 menu
                        tempmenudata.value = 0
                        ' Each entry is cleared to 0 first, so a slot whose code matches nothing
                        ' in MatrMenu, or whose variable is not in the map, stays 0.
                        LocalMapSrec.ScriviLeggiShortAddr(indy_MenuImpostazioni, tempmenudata, scrivi)
                        For cont2 = 0 To UBound(MatrMenu) 'cerco il menu
                            If MenuImpostazioni.Item(cont1) = MatrMenu(cont2) Then
                                tempmenudata.value = 0
                                ' Example: code 203 equals MatrMenu(3) and Tab_Menu_Impost(3) is
                                ' 41, so the entry gets the map index of the variable named
                                ' Tabella_Strin(41); Exit For stops the search only once a match
                                ' resolves.
                                tempmenudata.value = LocalMapSrec.cercaindy(strutt.Tabella_Strin(Tab_Menu_Impost(cont2))) 'potrebbe essere deprecato
                                If tempmenudata.value <> -1 Then
                                    LocalMapSrec.ScriviLeggiShortAddr(indy_MenuImpostazioni, tempmenudata, scrivi)
                                    Exit For
                                End If
                            End If
                        Next
                        indy_MenuImpostazioni += 2
                    Next
                End If
                indy_azione_menu = LocalMapSrec.cercaindy("azione_menu")
                If indy_azione_menu <> -1 Then
                    ' Menustr starts as two zero characters; ScriviBitStringa is called to mark
                    ' position cont1 for each non-zero slot, and the result is written as
                    ' abil_menu_impost.
                    Menustr = Chr(0) & Chr(0)
                    For cont1 = 0 To 9 ' 10 menu
                        MenuData.Value = 0
                        MenuData.Value = MenuImpostazioni.Item(cont1)
                        If MenuData.Value <> 0 Then
                            'messaggio di led u lampeggiante
                            ScriviBitStringa(Menustr, cont1, 1, 1) 'abil a usare il Menu
                        End If
                        ' Each slot code is also stored as one byte at consecutive addresses from
                        ' azione_menu.
                        LocalMapSrec.ScriviLeggiByteAddr(indy_azione_menu, MenuData, scrivi)
                        indy_azione_menu += 1
                    Next
                End If
                LocalMapSrec.ScriviLeggiStringa("abil_menu_impost", Menustr, 2, scrivi)
            Else
                ' Reading restores only the ten code bytes from azione_menu; the address table and
                ' enable mask are not read back and are rebuilt from the codes on the next write.
                indy_azione_menu = LocalMapSrec.cercaindy("azione_menu")
                If indy_azione_menu <> -1 Then
                    For cont1 = 0 To 9 ' 10 menu
                        LocalMapSrec.ScriviLeggiByteAddr(indy_azione_menu, MenuData, scrivi)
                        If MenuData.Value <> 0 Then
                            MenuImpostazioni.Item(cont1) = MenuData.Value
                        Else
                            MenuImpostazioni.Item(cont1) = 0
                        End If
                        indy_azione_menu += 1
                    Next
                End If
            End If
        Catch
            Program.ControllaErrori("Sub WriteReadSrecord of Class StrMenu")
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
