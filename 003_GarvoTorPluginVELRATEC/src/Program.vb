' Shared helpers for the plug-in's Windows Forms screens. The module holds Win32 declarations and
' interop structures, colour and font tables, ini-file access, string padding and masking for
' fixed-length firmware fields, grid and combo setup, and a plug-in/drawer compatibility check.
' Module-level state (rslingua for localized strings, FontSizeColor, ForzaCompatibilita) is shared
' by every caller, and FontSizeColor holds only default values until CaricaFontColorSize has run.
' Most routines wrap their body in Try and report failures through ControllaErrori. On error they
' show a message box and return whatever their result held at that point instead of throwing.
' ControllaSeCompatibilePlug also reads ListaPrg, ListaFrm and the current Nomefirmware from
' elsewhere in the program, and answers given in its dialogs change its result.
Imports GarvoTorLib
Imports RenrilioCom
Imports MySql.Data.MySqlClient
Imports System.Windows.forms
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.IO
Imports System.Windows
Imports System.Drawing
Imports System.Net.Dns
Imports System.Reflection.Assembly
Imports System.Data

Module Program
    ''' <summary>
    ''' User32 cursor and window-rectangle calls; POINTAPI and RECT below describe the point and
    ''' rectangle layouts these Win32 functions work with.
    ''' </summary>
    Declare Auto Function GetCursorPos Lib "User32" (ByVal lpPoint As POINTAPI) As Long
    Declare Auto Function SetCursorPos Lib "User32" (ByVal X As Long, ByVal Y As Long) As Long


    Declare Auto Function GetWindowRect Lib "User32" (ByVal hWnd As Long, ByVal lpRect As RECT) As Long
    'Dichiarazioni per Chiamate API a Win32 SDK ' ----------------------------------------------------
    Declare Sub WinBeep Lib "WinBeep.dll" ( _
       ByVal f As Integer, _
       ByVal t As Integer)


    ''' <summary>
    ''' The kernel32 Beep function takes a frequency in hertz and a duration in milliseconds.
    ''' </summary>
    Declare Sub Beep Lib "kernel32.dll" ( _
       ByVal tone As Integer, _
       ByVal dauer As Integer)


    ' Costanti per la definizione dell'interfaccia
    Public Const MYHELP_FILE = "Help" ' Nome del file HTML Help


    'Costanti e chiamate API per l'apertura del programma MSNAPSHOT o programmi in generale
    Declare Auto Function WaitForSingleObject Lib "kernel32" ( _
        ByVal hHandle As Long, ByVal dwMilliseconds As Long) As Long
    ''' <summary>
    ''' GetTickCount returns the milliseconds elapsed since the system started, so it can time waits
    ''' together with WaitForSingleObject.
    ''' </summary>
    Declare Auto Function GetTickCount Lib "kernel32" () As Long

    ' Per far partire MSNAPSHOT
    Declare Auto Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Long, ByVal lpCommandLine As String, _
        ByVal lpProcessAttributes As Long, ByVal lpThreadAttributes As Long, ByVal bInheritHandles As Long, _
        ByVal dwCreationFlags As Long, ByVal lpEnvironment As Long, ByVal lpCurrentDirectory As Long, _
        ByVal lpStartupInfo As STARTUPINFO, ByVal lpProcessInformation As PROCESS_INFORMATION) As Long
    ''' <summary>
    ''' Handles obtained from CreateProcessA or OpenProcess stay open until passed to CloseHandle.
    ''' </summary>
    Declare Auto Function CloseHandle Lib "kernel32" (ByVal hObject As Long) As Long
    Declare Auto Function OpenProcess Lib "kernel32" ( _
        ByVal dwDesiredAccess As Long, ByVal bInheritHandle As Long, ByVal dwProcessId As Long) As Long
    Declare Auto Function TerminateProcess Lib "kernel32" (ByVal hProcess As Long, ByVal uExitCode As Long) As Long
    ''' <summary>
    ''' Creation flag for the dwCreationFlags argument of CreateProcessA.
    ''' </summary>
    Public Const NORMAL_PRIORITY_CLASS = &H20&
    ''' <summary>
    ''' Access right an OpenProcess handle needs before WaitForSingleObject can wait on it.
    ''' </summary>
    Public Const SYNCHRONIZE = &H100000
    Public Const INFINITE As Long = &HFFFFFFFF   ' Infinite timeout
    Declare Auto Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Long
    ''' <summary>
    ''' GetPrivateProfileString copies the value of the section/key into lpReturnedString, which
    ''' must already hold nSize characters, returns the number of characters copied, and falls back
    ''' to lpDefault when the key is absent.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Long, ByVal lpFileName As String) As Long
    Public Const NumUtil As String = "9465BOF6TSWKUYFRZXKU"
    Public FontSizeColor As AllFonts
    ''' <summary>
    ''' Firmware names that ControllaSeCompatibilePlug accepts only in its different-family branch,
    ''' where a match turns a blocking result back into Corretto.
    ''' </summary>
    Public ForzaCompatibilita() As String = {"WWSTDY07", "COLLAU00", "COLLAU01"}
    'stringhe per help finestre
    Enum ApriHelp As Integer
        ''' <summary>
        ''' The members refer to HH_ constants declared further down; module constants are resolved
        ''' at compile time, so their order in the file does not matter.
        ''' </summary>
        HelpSommario = HH_DISPLAY_TOPIC
        HelpCerca = HH_DISPLAY_TOC
        HelpIndice = HH_DISPLAY_INDEX
    End Enum
    ''' <summary>
    ''' Colours are encoded as &amp;HBBGGRR: Rosso (255) sets the low byte and Blu (&amp;HFF0000)
    ''' the high one. Sfondo has the top bit set, the OLE convention for a system-colour index
    ''' rather than an RGB value.
    ''' </summary>
    Public Enum Colore As Integer
        Nero = 0
        Rosso = 255
        Giallo = &HC0FFFF
        Bianco = &HFFFFFF
        Sfondo = &H8000000F
        GrigioChiaro = &HE0E0E0
        GrigioScuro = &H404040
        Blu = &HFF0000
        Verde = &HFF00
        Azzurro = &HFFFF00
    End Enum
    Public Const HH_DISPLAY_TOPIC As Integer = &H0
    Public Const HH_DISPLAY_TOC As Integer = &H1
    Public Const HH_DISPLAY_INDEX As Integer = &H2
    Public Const HH_DISPLAY_SEARCH As Integer = &H3
    Public Const HH_SET_WIN_TYPE As Integer = &H4
    Public Const HH_GET_WIN_TYPE As Integer = &H5
    Public Const HH_GET_WIN_HANDLE As Integer = &H6
    Public Const HH_DISPLAY_TEXT_POPUP As Integer = &HE    '  Display string resource id or text in a popup window
    Public Const HH_HELP_CONTEXT As Integer = &HF          '  Display mapped numeric value in dwData
    Public Const HH_TP_HELP_CONTEXTMENU As Integer = &H10  '  Text popup help, same as WinHelp HELP_CONTEXTMENU
    Public Const HH_TP_HELP_WM_HELP As Integer = &H11      '  Text popup help, same as WinHelp HELP_WM_HELP
    Public Const HH_CLOSE_ALL As Integer = &H12            '  Close all windows opened directly or indirectly by the caller
    ''' <summary>
    ''' Module-wide string table that LeggiStr reads, shared by every form that calls LeggiStr.
    ''' </summary>
    Public rslingua As New RdBStringhe
    '-------------------------------------
    ' New from HTML Help 2.0
    Structure tagHH_FTS_QUERY
        Dim cbStruct As Integer ' IN:  Sizeof this structure   (use len(objname) - 2*int32)
        Dim fUniCodeStrings As Integer ' IN:  TRUE if all strings are unicode
        Dim pszSearchQuery As String ' IN:  String containing the search query
        Dim iProximity As Integer ' IN:  Word proximity
        Dim fStemmedSearch As Integer ' IN:  TRUE for StemmedSearch only
        Dim fTitleOnly As Integer ' IN:  TRUE for Title search only
        Dim fExecute As Integer ' IN:  TRUE to immediately execute search
        Dim pszWindow As String ' IN:  Window to display in
    End Structure
    ''' <summary>
    ''' ForeColor and BackColor use the same integer encoding as the Colore enum, including
    ''' system-colour values with the top bit set.
    ''' </summary>
    Public Structure TypeFontSizeColor
        Public FontName As String
        Public Size As Integer
        Public ForeColor As Integer
        Public BackColor As Integer
        Public Bold As Boolean
        Public Italic As Boolean
    End Structure
    ''' <summary>
    ''' One font description per size of frame, label and option control, plus one for the
    ''' encoder/decoder grid; all are filled by CaricaFontColorSize.
    ''' </summary>
    Public Structure AllFonts
        Public FrameBIG As TypeFontSizeColor
        Public FrameNormal As TypeFontSizeColor
        Public FrameSmall As TypeFontSizeColor
        Public LabelBIG As TypeFontSizeColor
        Public LabelNormal As TypeFontSizeColor
        Public LabelSmall As TypeFontSizeColor
        Public OptionBIG As TypeFontSizeColor
        Public OptionNormal As TypeFontSizeColor
        Public OptionSmall As TypeFontSizeColor
        Public MSFGridEncoderDecoder As TypeFontSizeColor
    End Structure
    Public Structure POINTAPI
        Public X As Integer
        Public Y As Integer
    End Structure
    ''' <summary>
    ''' Receives the process and thread handles and ids produced by CreateProcessA; both handles
    ''' have to be released with CloseHandle.
    ''' </summary>
    Public Structure PROCESS_INFORMATION
        Public hProcess As Integer
        Public hThread As Integer
        Public dwProcessId As Integer
        Public dwThreadId As Integer
    End Structure
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    ''' <summary>
    ''' The field order follows the Win32 STARTUPINFO layout, and cb is meant to hold the size of
    ''' the structure in bytes.
    ''' </summary>
    Public Structure STARTUPINFO
        Public cb As Integer
        Public lpReserved As String
        Public lpDesktop As String
        Public lpTitle As String
        Public dwX As Integer
        Public dwY As Integer
        Public dwXSize As Integer
        Public dwYSize As Integer
        Public dwXCountChars As Integer
        Public dwYCountChars As Integer
        Public dwFillAttribute As Integer
        Public dwFlags As Integer
        Public wShowWindow As Short
        Public cbReserved2 As Short
        Public lpReserved2 As Byte
        Public hStdInput As Integer
        Public hStdOutput As Integer
        Public hStdError As Integer
    End Structure

    ''' <summary>
    ''' The message is built from the Err object, which VB fills with the exception caught by the
    ''' enclosing Catch, so this only makes sense when called from inside a Catch block; Routine
    ''' names the procedure that failed.
    ''' </summary>
    Public Sub ControllaErrori(ByVal Routine As String)
        MessageBox.Show("Error " & Err.Number & " (" & Err.Description & ")in procedure" & Routine, "", MessageBoxButtons.OK)
    End Sub

    Public Function LeggiStr(ByVal num As Long, ByRef Tabella As String) As String
        'legge nella tabella la stringa 
        'se non trova la stringa restituisce una stringa nulla
        Try
            ' Any exception from the string table yields "", so a missing string id looks the same
            ' as an empty string to the caller.
            LeggiStr = rslingua.LeggiStr(num, Tabella)
        Catch
            LeggiStr = ""
        End Try
    End Function


    ''' <summary>
    ''' Compares a drawer description with the plug-in's requirements (drawer type, plug-in name and
    ''' version, table version and revision, firmware) and returns Corretto, Forzabile or
    ''' ErroreBloccante. When VisuCompatibilita is True it also compares firmware revisions and
    ''' shows dialogs; when False it returns silently.
    ''' </summary>
    Public Function ControllaSeCompatibilePlug(ByVal VisuCompatibilita As Boolean, ByVal NomeTabStringhe As String, ByVal rsstr As RdBStringhe, ByVal ListCass As ClsListaCassetti) As ClsListaCassetti.TipoCompatibilita
        Dim Lin As Long
        Dim CompatibilitaOK As Boolean
        Dim firmware As String
        Try
            ' The result starts as Corretto and each failed check lowers it to ErroreBloccante;
            ' only the revision dialog or the ForzaCompatibilita list can raise it again.
            ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.Corretto
            ' strvisu collects the values found on ListCass and StringaPerMsgBox the values
            ' required. Both put the same label in front of each line, and they are shown side by
            ' side in the final warning.
            Dim strvisu As String = rsstr.LeggiStr(70, NomeTabStringhe) & vbNewLine
            Dim StringaPerMsgBox As String = rsstr.LeggiStr(71, NomeTabStringhe) & vbNewLine
            If ListCass.TipoCassetto <> "Mobile" Then
                ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
                strvisu = strvisu & rsstr.LeggiStr(60, NomeTabStringhe) & " : " & ListCass.TipoCassetto & vbNewLine
                StringaPerMsgBox = StringaPerMsgBox & rsstr.LeggiStr(60, NomeTabStringhe) & " : " & "Mobile" & vbNewLine
            End If
            ' The required plug-in name is the same literal that AssegnaHelp uses to build the
            ' help file name.
            If ListCass.NomePlugIn <> "9SW0YWW" Then
                ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
                strvisu = strvisu & rsstr.LeggiStr(52, NomeTabStringhe) & " : " & ListCass.NomePlugIn & vbNewLine
                StringaPerMsgBox = StringaPerMsgBox & rsstr.LeggiStr(52, NomeTabStringhe) & " : " & "9SW0YWW" & vbNewLine
            End If
            ' Plug-in versions above 4 block the drawer; 4 is also the number AssegnaHelp puts
            ' into the help file name.
            If ListCass.VersionePlugIn > 4 Then
                ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
                strvisu = strvisu & rsstr.LeggiStr(51, NomeTabStringhe) & "  " & ListCass.VersionePlugIn & vbNewLine
                StringaPerMsgBox = StringaPerMsgBox & rsstr.LeggiStr(51, NomeTabStringhe) & "  " & 4 & vbNewLine
            End If
            ' A table version or revision above zero blocks without adding a line to either text,
            ' so the final warning can show no reason for it.
            If ListCass.VersioneTabella > 0 Then
                ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
            End If
            If ListCass.RevisioneTabella > 0 Then
                ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
            End If
            ' Each FirmwareList entry is read as an index into ListaFrm, and non-numeric entries
            ' are skipped. A match on any one entry sets CompatibilitaOK, so an empty list or one
            ' with no numeric entries always fails.
            For Lin = 0 To ListaPrg(0).FirmwareList.Count - 1
                If IsNumeric(ListaPrg(0).FirmwareList(Lin)) Then
                    If ListCass.Firmware = ListaFrm(ListaPrg(0).FirmwareList(Lin)).Nomefirmware Then
                        CompatibilitaOK = True
                    End If
                End If
            Next Lin
            If Not (CompatibilitaOK) Then
                ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
                ' This label is read through the module-level LeggiStr (rslingua), while the
                ' matching label at the expected-values line comes from rsstr.
                strvisu = strvisu & LeggiStr(16, NomeTabStringhe) & "  " & ListCass.Firmware & vbNewLine
                For Lin = 0 To ListaPrg(0).FirmwareList.Count - 1
                    If IsNumeric(ListaPrg(0).FirmwareList(Lin)) Then
                        ' Each name is put in front of the earlier ones, and firmware starts as
                        ' Nothing, which concatenates as empty; for allowed names F1 then F2 the
                        ' text becomes "F2   F1   ".
                        firmware = ListaFrm(ListaPrg(0).FirmwareList(Lin)).Nomefirmware & "   " & firmware
                    End If
                Next Lin
                StringaPerMsgBox = StringaPerMsgBox & rsstr.LeggiStr(16, NomeTabStringhe) & "  " & firmware & vbNewLine
            End If
            ' The revision check runs only when dialogs are allowed and nothing has blocked yet;
            ' otherwise the result of the checks above is final.
            If VisuCompatibilita And ControllaSeCompatibilePlug <> ClsListaCassetti.TipoCompatibilita.ErroreBloccante Then
                ' Firmware names are split into a family (all but the last two characters) and a
                ' two-digit revision, compared with the module-level Nomefirmware. For example,
                ' drawer "XY1203" against "XY1205" gives the same family "XY12" and revision 3 <
                ' 5. A name shorter than two characters makes Mid fail, and the Catch returns the
                ' value set so far.
                If Mid(ListCass.Firmware, 1, Len(ListCass.Firmware) - 2) = Mid(Nomefirmware, 1, Len(Nomefirmware) - 2) Then
                    If CLng(Right(ListCass.Firmware, 2)) < CLng(Right(Nomefirmware, 2)) Then
                        ' Yes accepts the older revision and goes on to the final check. No
                        ' returns Forzabile at once, without the summary warning.
                        If MessageBox.Show(rsstr.LeggiStr(200, NomeTabStringhe) & " ( " & Nomefirmware & " )." & rsstr.LeggiStr(202, NomeTabStringhe), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.Corretto
                        Else
                            ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.Forzabile
                            Return ControllaSeCompatibilePlug
                        End If
                    ElseIf CLng(Right(ListCass.Firmware, 2)) > CLng(Right(Nomefirmware, 2)) Then
                        ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
                        strvisu = strvisu & ListCass.Firmware
                        StringaPerMsgBox = StringaPerMsgBox & Nomefirmware
                    End If
                Else
                    ' A different family always blocks and shows its own message, after which the
                    ' ForzaCompatibilita list can still accept the drawer. The early return means
                    ' the summary warning is never shown from this branch.
                    ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante
                    MessageBox.Show(rsstr.LeggiStr(201, NomeTabStringhe) & " ( " & Nomefirmware & " )." & rsstr.LeggiStr(203, NomeTabStringhe) & " ( " & ListCass.Firmware & " ).", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    For Lin = 0 To ForzaCompatibilita.Length - 1
                        If ListCass.Firmware = ForzaCompatibilita(Lin) Then
                            ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.Corretto
                            Exit For
                        End If
                    Next Lin
                    Return ControllaSeCompatibilePlug
                End If
            End If
            ' The summary warning appears only for a blocking result with dialogs enabled: header
            ' text, then the required values, then the values found.
            If ControllaSeCompatibilePlug = ClsListaCassetti.TipoCompatibilita.ErroreBloccante And VisuCompatibilita = True Then
                MessageBox.Show(rsstr.LeggiStr(50, NomeTabStringhe) & vbNewLine & StringaPerMsgBox & vbNewLine & strvisu, rsstr.LeggiStr(55, NomeTabStringhe), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch
            ' After an exception the function returns whatever result had been assigned before the
            ' failure.
            ControllaErrori("Function ControllaSeCompatibile of CLass ClsListaCassetti")
        End Try
    End Function

    ''' <summary>
    ''' Pads StrPass on the left up to NumCar characters by inserting ValDef once per missing
    ''' character: ("7", 3, "0") gives "007". Longer strings come back unchanged, and a
    ''' multi-character ValDef is inserted whole on each pass, so the result can exceed NumCar.
    ''' </summary>
    Public Function AdattaLunghezzaStringa(ByVal StrPass As String, ByVal NumCar As Integer, ByVal ValDef As String)
        Dim StrProv As String
        Dim lin As Long
        StrProv = StrPass
        If Len(StrProv) = NumCar Then
            AdattaLunghezzaStringa = StrProv
            Exit Function
        End If
        For lin = Len(StrProv) To NumCar - 1
            StrProv = StrProv.Insert(0, ValDef)
        Next lin
        AdattaLunghezzaStringa = StrProv
    End Function

    ''' <summary>
    ''' Applies the common look to a GridEx. TableStyles(0) must already exist, because every
    ''' property is set on that first table style.
    ''' </summary>
    Public Sub ImpostazioniBaseDataGrid(ByVal Tab As GridEx)
        'impostazioni globali griglie
        Dim colw As DataGridTextBoxColumn
        Dim indice As Integer
        Dim f As New Font("Courier New", 9.5, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Tab.Font = f
        Tab.TableStyles(0).AlternatingBackColor = System.Drawing.Color.PaleGoldenrod
        Tab.TableStyles(0).BackColor = System.Drawing.Color.WhiteSmoke
        Tab.TableStyles(0).AllowSorting = False

        Tab.BackgroundColor = System.Drawing.Color.LightGray
        Tab.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Tab.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Tab.TableStyles(0).PreferredRowHeight = 20
        Tab.TableStyles(0).ForeColor = System.Drawing.Color.Black
        Tab.TableStyles(0).HeaderBackColor = System.Drawing.Color.MidnightBlue
        Tab.TableStyles(0).GridLineStyle = DataGridLineStyle.Solid
        Tab.TableStyles(0).HeaderForeColor = System.Drawing.Color.White
        Tab.TableStyles(0).GridLineColor = System.Drawing.Color.Gray
        Tab.TableStyles(0).SelectionBackColor = System.Drawing.Color.LightSteelBlue
        Tab.TableStyles(0).SelectionForeColor = System.Drawing.Color.Black
        ' Hides each column's edit TextBox. A column that is not a DataGridTextBoxColumn fails the
        ' assignment to colw, and the inner Try skips it so the loop continues.
        For indice = 0 To Tab.TableStyles(0).GridColumnStyles.Count - 1
            Try
                colw = Tab.TableStyles(0).GridColumnStyles(indice)
                colw.TextBox.Visible = False
            Catch
            End Try
        Next indice
    End Sub

    ''' <summary>
    ''' Returns the ini value for Section/Key. When it is empty, the default is assigned to Value
    ''' first (the same assignment ScriviCampoIni uses to write) and then returned.
    ''' </summary>
    Public Function LeggiScriviCampo(ByVal ini As cInifile, ByVal Section As String, ByVal Key As String, ByVal DefaultVal As String) As String
        Try
            ' Value is read for the Section and Key just assigned, so both must be set before
            ' Value is touched.
            With ini
                .Section = Section
                .Key = Key
                If .Value = "" Then
                    .Value = DefaultVal
                End If
                LeggiScriviCampo = .Value
            End With
        Catch
            ControllaErrori("Function LeggiScriviCampo of Module Program")
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as LeggiScriviCampo, but an empty value only returns DefaultVal and leaves the
    ''' ini object as it was.
    ''' </summary>
    Public Function LeggiCampoini(ByVal ini As cInifile, ByVal Section As String, ByVal Key As String, ByVal DefaultVal As String) As String
        Try
            With ini
                .Section = Section
                .Key = Key
                If .Value = "" Then
                    LeggiCampoini = DefaultVal
                Else
                    LeggiCampoini = .Value
                End If
            End With
        Catch
            ControllaErrori("Function LeggiCampoini of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Turns a database DBNull into "" and returns any other value as the same object, so grid and
    ''' text code can concatenate fields without null checks.
    ''' </summary>
    Public Function ConvertiCampiNull(ByVal Campo As Object)
        Try
            If IsDBNull(Campo) Then
                ConvertiCampiNull = ""
            Else
                ConvertiCampiNull = Campo
            End If
        Catch ex As Exception
            ControllaErrori("Function ConvertiCampiNull of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Guid.ToString() uses the "D" format: 32 hex digits in five hyphen-separated groups, 36
    ''' characters, here turned to upper case.
    ''' </summary>
    Public Function CreateGUID() As String
        Dim bBuffer(15) As Byte
        Dim sGUID As String = Space(128)
        Dim pGUID As Long
        CreateGUID = System.Guid.NewGuid().ToString().ToUpper()
    End Function


    ''' <summary>
    ''' Trasforma il massimo Num di bit in bytes
    ''' </summary>
    ''' <param name="NumBits">numero di bits</param>
    ''' <param name="NumCampi">numero di campi</param>
    ''' <returns>numero di byte
    ''' False se errore
    ''' </returns>
    Public Function ArrotondaNumBytes(ByVal NumBits As Long, ByVal NumCampi As Long) As Long
        Dim ArrCampi As Single
        Try
            ArrCampi = NumBits * NumCampi
            ArrCampi = ArrCampi / 8
            ' Rounds the bit count up to whole bytes: 3 bits × 5 fields = 15 bits = 1.875 bytes,
            ' which gives 2, while 16 bits gives exactly 2.
            If ArrCampi - Int(ArrCampi) <> 0.0 Then
                ArrotondaNumBytes = Int(ArrCampi) + 1
            Else
                ArrotondaNumBytes = Int(ArrCampi)
            End If
        Catch
            ControllaErrori("Function ArrotondaNumBytes of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' permette di inserire un carattere da ripetere 'CarToIns' tante 
    ''' volte pari al valore 'numcar' al termine della stringa 'StrOrig'
    ''' </summary>
    Public Function InsCarRepeat(ByVal StrOrig As String, ByVal CarToIns As String, ByVal numcar As Long) As String
        Dim Lin As Long
        Dim Stringa As String
        Try
            Stringa = StrOrig
            ' A zero or negative numcar returns StrOrig unchanged; InsCarRepeat("AB", "0", 3)
            ' gives "AB000".
            For Lin = 0 To numcar - 1
                Stringa = Stringa & CarToIns
            Next Lin
            InsCarRepeat = Stringa
        Catch
            ControllaErrori("Function InsCarRepeat of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Funzione che sostituisce una lettera o un numero(visualizzati) 
    ''' col carattere corrispondente posizionato in MatricePass alla posizione Lett
    ''' Agisce sulla matrice enc che contiene le posizioni effettive dei caratteri da sostituire
    ''' </summary>
    Public Function SostituisciLettera(ByVal enc As CollectionRENRILIO, ByVal Matr As Object, ByVal Lettera As String, ByVal ID As Object) As Boolean
        Dim lin As Long
        Dim posiz As Long
        Dim postrov As Long
        Dim poscar As Long
        Dim CarNonTrovato As Boolean
        SostituisciLettera = True
        posiz = 1
        CarNonTrovato = False
        Try
            ' postrov is the position of Lettera in Matr. Every enc entry holding that position is
            ' rewritten, and posiz walks through ID, so the k-th match takes the k-th character of
            ' ID.
            postrov = ReturnPositionCarVisu(Lettera, Matr)
            For lin = 0 To enc.Count - 1
                If enc(lin) = postrov Then
                    ' The ID character's code indexes ConstLettereAbilitateIDUT, and the character
                    ' found there is looked up in Matr. With enc {4, 7, 4}, position 4 and ID
                    ' "AB", enc(0) gets the position for 'A' and enc(2) the one for 'B'. More
                    ' matches than ID characters make Asc("") fail, and the function returns
                    ' False.
                    poscar = ReturnPositionCarVisu(ConstLettereAbilitateIDUT(Asc(Mid(ID, posiz, 1))), Matr)
                    If poscar = -1 Then
                        CarNonTrovato = True
                    End If
                    ' A lookup miss still stores -1 in enc before the exception below is raised.
                    enc(lin) = poscar
                    posiz = posiz + 1
                End If
            Next lin
        Catch
            ControllaErrori("Sub SostituisciLettera of Module Program")
            SostituisciLettera = False
            Exit Function
        End Try
        ' The throw is outside the Try, so a character missing from Matr reaches the caller as an
        ' exception, while other failures only show a message and return False.
        If CarNonTrovato Then
            Throw New System.Exception("Caracter not found [" & Lettera & "]")
        End If
        SostituisciLettera = True
    End Function

    ''' <summary>
    ''' Returns the zero-based index of the first item of MatrAtt equal to car, or -1 if there is
    ''' none. MatrAtt is late-bound and needs Count and Item; after an error the result is 0.
    ''' </summary>
    Private Function ReturnPositionCarVisu(ByVal car As String, ByVal MatrAtt As Object) As Long
        Dim lin As Long
        Try
            For lin = 0 To MatrAtt.Count - 1
                If MatrAtt.Item(lin) = car Then
                    ReturnPositionCarVisu = lin
                    Exit Function
                End If
            Next lin
            ReturnPositionCarVisu = -1
        Catch
            ControllaErrori("Function ReturnPositionCarVisu of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Walks back from the last character and replaces each trailing ValCerc with ValSost, stopping
    ''' at the first different character: ("12  ", " ", "_") gives "12__". The Mid statement writes
    ''' one character, so only the first character of ValSost is used.
    ''' </summary>
    Public Function ReplaceLastCars(ByVal StrPass As String, ByVal ValCerc As String, ByVal ValSost As String) As String
        Dim Lin As Long
        Dim StrProv As String = StrPass
        Try
            For Lin = 0 To Len(StrProv) - 1 Step 1
                If Mid(StrProv, Len(StrProv) - Lin, 1) <> ValCerc Then Exit For
                Mid(StrProv, Len(StrProv) - Lin, 1) = ValSost
            Next Lin
            ReplaceLastCars = StrProv
        Catch
            ControllaErrori("Function ReplaceLastCars of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Searches a zero-based array (UBound requires an array) and returns the first matching index,
    ''' or -1 if there is none; the comparison is late-bound on Object.
    ''' </summary>
    Public Function CercaCarattereInArray(ByVal car As Object, ByVal Matr As Object) As Long
        Dim lin As Long
        Dim riga As Object
        Dim valore As Object
        Try
            For lin = 0 To UBound(Matr)
                If car = Matr(lin) Then
                    CercaCarattereInArray = lin
                    Exit Function
                End If
            Next lin
            CercaCarattereInArray = -1
        Catch
            ControllaErrori("Function CercaCarattereInArray of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Builds a string of exactly LenFinale characters: StringaOrg truncated or space-filled, with
    ''' positions StartZeri to LenFinale set to Chr(0). ("AB", 5, 4) gives "AB", a space, and two
    ''' Chr(0). AdattaStringaLettaPerVisu turns such a string back into text.
    ''' </summary>
    Public Function AdeguaStringaVisuxFirm(ByVal StringaOrg As String, ByVal LenFinale As Long, ByVal StartZeri As Long) As String
        Dim lin As Long
        Dim StrProv As String
        Try
            StrProv = Space(LenFinale)
            For lin = 1 To LenFinale
                If lin > Len(StringaOrg) Then
                    Exit For
                End If
                Mid(StrProv, lin, 1) = Mid(StringaOrg, lin, 1)
            Next lin
            ' A StartZeri greater than LenFinale leaves the string without Chr(0) characters.
            For lin = StartZeri To LenFinale
                If lin <= LenFinale Then
                    Mid(StrProv, lin, 1) = Chr(0)
                End If
            Next lin
            AdeguaStringaVisuxFirm = StrProv
        Catch
            ControllaErrori("Function AdeguaStringaVisuxFirm of Module Program")
        End Try
    End Function
    ''' <summary>
    ''' Counts how many characters of MatrAtt have the character code NumPos; MatrAtt is treated as
    ''' a string.
    ''' </summary>
    Public Function TrovaNumeroCaratteri(ByVal MatrAtt As Object, ByVal NumPos As Long) As Long
        Dim lin As Long
        Dim Car As Long
        Dim numcar As Long
        numcar = 0
        Try
            For lin = 0 To Len(MatrAtt) - 1
                Car = Asc(Mid(MatrAtt, lin + 1, 1))
                If Car = NumPos Then
                    numcar = numcar + 1
                End If
            Next lin
            TrovaNumeroCaratteri = numcar
        Catch
            ControllaErrori("Function TrovaNumeroCaratteri of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Returns the length of the text before the first Chr(0), or the whole length if there is
    ''' none, like a C-style terminated buffer.
    ''' </summary>
    Public Function ContaNumeroCaratteri(ByVal Matr As Object) As Long
        Dim lin As Long
        Dim Car As Long
        Dim numcar As Long
        numcar = 0
        Try
            For lin = 0 To Len(Matr) - 1
                Car = Asc(Mid(Matr, lin + 1, 1))
                If Car = 0 Then
                    Exit For
                Else
                    numcar = numcar + 1
                End If
            Next lin
            ContaNumeroCaratteri = numcar
        Catch
            ControllaErrori("Function ContaNumeroCaratteri of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Copies characters from last to first, so "abc" gives "cba"; an empty input leaves StrInv as
    ''' Nothing.
    ''' </summary>
    Public Function Reverse(ByVal StrPass As String) As String
        Dim N As Long
        Dim StrInv As String
        Try
            For N = 0 To Len(StrPass) - 1
                StrInv = StrInv & Mid(StrPass, Len(StrPass) - 1 - N + 1, 1)
            Next N
            Reverse = StrInv
        Catch
            ControllaErrori("Function Reverse of Module Program")
        End Try
    End Function


    ''' <summary>
    ''' Fills every entry of FontSizeColor. The value -2147483633 is &amp;H8000000F as a signed
    ''' 32-bit number (Colore.Sfondo), 255 is Colore.Rosso and 16777215 is &amp;HFFFFFF
    ''' (Colore.Bianco).
    ''' </summary>
    Public Sub CaricaFontColorSize()
        Try
            FontSizeColor.FrameBIG.FontName = "MS Sans Serif"
            FontSizeColor.FrameBIG.ForeColor = 255
            FontSizeColor.FrameBIG.Bold = True
            FontSizeColor.FrameBIG.Size = 12
            FontSizeColor.FrameBIG.BackColor = -2147483633
            FontSizeColor.FrameBIG.Italic = False
            FontSizeColor.FrameNormal.FontName = "MS Sans Serif"
            FontSizeColor.FrameNormal.ForeColor = 255
            FontSizeColor.FrameNormal.Bold = False
            FontSizeColor.FrameNormal.Size = 10
            FontSizeColor.FrameNormal.BackColor = -2147483633
            FontSizeColor.FrameNormal.Italic = False
            FontSizeColor.FrameSmall.FontName = "MS Sans Serif"
            FontSizeColor.FrameSmall.ForeColor = 255
            FontSizeColor.FrameSmall.Bold = False
            FontSizeColor.FrameSmall.Size = 8
            FontSizeColor.FrameSmall.BackColor = -2147483633
            FontSizeColor.FrameSmall.Italic = False
            FontSizeColor.LabelBIG.FontName = "MS Sans Serif"
            FontSizeColor.LabelBIG.ForeColor = 0
            FontSizeColor.LabelBIG.Bold = False
            FontSizeColor.LabelBIG.Size = 12
            FontSizeColor.LabelBIG.BackColor = -2147483633
            FontSizeColor.LabelBIG.Italic = False
            FontSizeColor.LabelNormal.FontName = "MS Sans Serif"
            FontSizeColor.LabelNormal.ForeColor = 0
            FontSizeColor.LabelNormal.Bold = False
            FontSizeColor.LabelNormal.Size = 10
            FontSizeColor.LabelNormal.BackColor = -2147483633
            FontSizeColor.LabelNormal.Italic = False
            FontSizeColor.LabelSmall.FontName = "MS Sans Serif"
            FontSizeColor.LabelSmall.ForeColor = 0
            FontSizeColor.LabelSmall.Bold = False
            FontSizeColor.LabelSmall.Size = 8
            FontSizeColor.LabelSmall.BackColor = -2147483633
            FontSizeColor.LabelSmall.Italic = False
            FontSizeColor.OptionBIG.FontName = "MS Sans Serif"
            FontSizeColor.OptionBIG.ForeColor = 0
            FontSizeColor.OptionBIG.Bold = False
            FontSizeColor.OptionBIG.Size = 12
            FontSizeColor.OptionBIG.BackColor = -2147483633
            FontSizeColor.OptionBIG.Italic = False
            FontSizeColor.OptionNormal.FontName = "MS Sans Serif"
            FontSizeColor.OptionNormal.ForeColor = 0
            FontSizeColor.OptionNormal.Bold = False
            FontSizeColor.OptionNormal.Size = 10
            FontSizeColor.OptionNormal.BackColor = -2147483633
            FontSizeColor.OptionNormal.Italic = False
            FontSizeColor.OptionSmall.FontName = "MS Sans Serif"
            FontSizeColor.OptionSmall.ForeColor = 0
            FontSizeColor.OptionSmall.Bold = False
            FontSizeColor.OptionSmall.Size = 8
            FontSizeColor.OptionSmall.BackColor = -2147483633
            FontSizeColor.OptionSmall.Italic = False
            FontSizeColor.MSFGridEncoderDecoder.FontName = "Courier New"
            FontSizeColor.MSFGridEncoderDecoder.ForeColor = 0
            FontSizeColor.MSFGridEncoderDecoder.Bold = False
            FontSizeColor.MSFGridEncoderDecoder.Size = 10
            FontSizeColor.MSFGridEncoderDecoder.BackColor = 16777215
            FontSizeColor.MSFGridEncoderDecoder.Italic = False
        Catch
            ControllaErrori("Sub CaricaFontColorSize of Module Program")
        End Try
    End Sub
    ''' <summary>
    ''' Raises Valore to Minimo when it is below it, with a floor of 1 when Minimo is not positive:
    ''' (3, 5) gives 5, (7, 5) gives 7, (-5, -2) gives 1.
    ''' </summary>
    Public Function AdattaConMinimo(ByVal Valore As Long, ByVal Minimo As Long) As Long
        Try
            If Valore < Minimo Then
                If Minimo > 0 Then
                    AdattaConMinimo = Minimo
                Else
                    AdattaConMinimo = 1
                End If
            Else
                AdattaConMinimo = Valore
            End If
        Catch
            ControllaErrori("Function AdattaConMinimo of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Returns Valore when it is positive; otherwise the function ends without assigning a result,
    ''' so the caller gets 0.
    ''' </summary>
    Public Function AdattaHeightEWidth(ByVal Valore As Long) As Long
        Try
            If Valore > 0 Then
                AdattaHeightEWidth = Valore
                Exit Function
            End If
        Catch
            ControllaErrori("Function AdattaHeightEWidth of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Copies StrPass up to the first Chr(0) and replaces that character and everything after it
    ''' with spaces, keeping the length, so a fixed-length firmware field can be shown in a text
    ''' control.
    ''' </summary>
    Public Function AdattaStringaLettaPerVisu(ByVal StrPass As String) As String
        Dim Lin As Long
        Dim StrRit As String
        Dim TerminaStringa As Boolean
        Try
            For Lin = 1 To StrPass.Length
                If Mid(StrPass, Lin, 1) = Chr(0) Then
                    TerminaStringa = True
                End If
                If Not (TerminaStringa) Then
                    StrRit = StrRit & Mid(StrPass, Lin, 1)
                Else
                    StrRit = StrRit & " "
                End If
            Next Lin
            AdattaStringaLettaPerVisu = StrRit
        Catch
            ControllaErrori("Function AdattaStringaLettaPerVisu of Module Program")
        End Try
    End Function


    ''' <summary>
    ''' Linear interpolation: from 100 to 200 at step 3 of 10 gives 100 + (100 / 10) × 3 = 130. The
    ''' division yields a Double that is rounded when stored in Long, and any step at or beyond
    ''' NumStep returns Destinaz exactly.
    ''' </summary>
    Public Function CalcolaPosiz(ByVal Origine As Long, ByVal Destinaz As Long, ByVal stepAttuale As Long, ByVal NumStep As Long) As Long
        Try
            'calcola la posizione valore relativo,
            'che dipende dallo step attuale e dal numero totale di step
            If stepAttuale < NumStep Then
                If Destinaz > Origine Then
                    CalcolaPosiz = Origine + (((Destinaz - Origine) / NumStep) * stepAttuale)
                Else
                    If Origine > Destinaz Then
                        CalcolaPosiz = Origine - (((Origine - Destinaz) / NumStep) * stepAttuale)
                    Else
                        CalcolaPosiz = Origine
                    End If
                End If
            Else
                CalcolaPosiz = Destinaz
            End If
        Catch
            ControllaErrori("Function CalcolaPosiz of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Keeps only the characters of StrPass found in the MatricePass array and drops the rest:
    ''' "A-B" with {"A", "B"} gives "AB". On error the result is "".
    ''' </summary>
    Public Function ModificaStringaSeNecessario(ByVal StrPass As String, ByVal MatricePass As Object) As String
        Dim Lin As Long
        Dim StrRit As String = ""
        Dim ProvModifics As String = ""
        Try
            For Lin = 0 To Len(StrPass) - 1
                If CercaCarattereInArray(Mid(StrPass, Lin + 1, 1), MatricePass) <> -1 Then
                    ProvModifics = ProvModifics & Mid(StrPass, Lin + 1, 1)
                End If
            Next Lin
            StrRit = ProvModifics
        Catch
            ControllaErrori("Function ModificaStringaSeNecessario of Module Program")
        End Try
        ModificaStringaSeNecessario = StrRit
    End Function

    ''' <summary>
    ''' Passes the element of combopassato at index ItemData to FindCar and returns its result; any
    ''' exception, such as an index out of range, returns -1 after the message.
    ''' </summary>
    Public Function CercaItemDataInCombo(ByVal ItemData As Long, ByVal combopassato As CollectionRENRILIO) As Long
        Dim Lin As Long
        Dim Col As New CollectionRENRILIO
        Try
            CercaItemDataInCombo = combopassato.FindCar(combopassato(ItemData))
        Catch
            ControllaErrori("Function CercaItemDataInCombo of Module Program")
            CercaItemDataInCombo = -1
        End Try
    End Function


    ''' <summary>
    ''' Returns the index of the first item equal to Valore. No match returns 0, the same as a match
    ''' on the first item.
    ''' </summary>
    Public Function PosizionaValoreInCombo(ByVal combo As ComboBox, ByVal Valore As String) As Long
        'Ricerca il valore selezionato nella combobox
        Dim Lin As Long
        Try
            For Lin = 0 To combo.Items.Count - 1
                If Valore = combo.Items(Lin) Then
                    PosizionaValoreInCombo = Lin
                    Exit Function
                End If
            Next Lin
        Catch
            ControllaErrori("Function PosizionaValoreInCombo of Module Program")
        End Try
        PosizionaValoreInCombo = 0
    End Function

    ''' <summary>
    ''' Adds the numbers ValMin through ValMax inclusive as strings; when ValMin &gt; ValMax the
    ''' combo ends up empty.
    ''' </summary>
    Public Sub RiempiCombo(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
        Dim lin As Integer
        Try
            combo.Items.Clear()
            For lin = ValMin To ValMax
                combo.Items.Add(CStr(lin))
            Next lin
        Catch
            ControllaErrori("Sub RiempiCombo of Module Program")
        End Try
    End Sub

    ''' <summary>
    ''' Matr must be a zero-based array because of UBound; its elements are added in order after the
    ''' combo is cleared.
    ''' </summary>
    Public Sub RiempiCombodaArray(ByRef combo As ComboBox, ByRef Matr As Object)
        Dim lin As Long
        Try
            combo.Items.Clear()
            For lin = 0 To UBound(Matr)
                combo.Items.Add(Matr(lin))
            Next lin
        Catch
            ControllaErrori("Sub RiempiCombodaArray of Module Program")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only the digits 0-9, drops leading zeros through Val and caps the result at num:
    ''' ("a12b345", 1000) gives "1000", "007" gives "7", and no digits at all gives "0".
    ''' </summary>
    Public Function SoloNumeri(ByVal StringaConv As String, ByVal num As Long) As String
        Dim str As String
        Dim Carattere As Integer
        Dim Pos As Integer
        str = ""
        Try
            For Pos = 1 To Len(StringaConv)
                Carattere = Asc(Mid(StringaConv, Pos, 1))
                If (Carattere >= 48 And Carattere <= 57) Then
                    str = str & Mid(StringaConv, Pos, 1)
                End If
            Next Pos
            StringaConv = str
            If IsNumeric(StringaConv) Then
                StringaConv = Val(StringaConv)
                If Val(StringaConv) > num Then
                    StringaConv = num
                End If
            Else
                StringaConv = "0"
            End If
            SoloNumeri = StringaConv
        Catch
            ControllaErrori("Function SoloNumeri of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Returns Testo only if every character is a digit 0-9; otherwise, and also for an empty
    ''' string, returns ValDef converted to text. The local variable Val hides the Val function
    ''' here.
    ''' </summary>
    Public Function ControllaStringaNumerica(ByVal Testo As String, ByVal ValDef As Long) As String
        Dim Lin As Long
        Dim Val As Long
        Dim EsitoPos As Boolean
        Try
            For Lin = 0 To Len(Testo) - 1
                Val = Asc(Mid(Testo, Lin + 1, 1))
                If Val > 47 And Val < 58 Then
                    EsitoPos = True
                Else
                    EsitoPos = False
                    Exit For
                End If
            Next Lin
            If EsitoPos Then
                ControllaStringaNumerica = Testo
            Else
                ControllaStringaNumerica = ValDef
            End If
        Catch
            ControllaErrori("Function ControllaStringaNumerica of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' Sets the back colour of row riga in columns startcol through maxcol. The choice is made on
    ''' the column's runtime type name, so columns of other types are skipped; with no Try, an index
    ''' outside the column styles raises to the caller.
    ''' </summary>
    Public Sub ColoreRiga(ByVal Tabella As GridEx, ByVal startcol As Integer, ByVal maxcol As Integer, ByVal riga As Integer, ByVal Colore As System.Drawing.Color)
        Dim lin As Integer
        Dim tipocolonna As Object
        Dim Noedittextbox As RENRILIONoEditTextBoxColumn
        Dim EdittextBox As RENRILIOEditTextBoxColumn
        Dim maskedittextbox As RENRILIOMaskEditTextBoxColumn
        Dim combobco As RENRILIOComboBoxColumn
        Dim Booleanc As RENRILIOBooleanColumn
        Dim imagec As RENRILIOImageColumn
        Dim tiponome As Object
        For lin = startcol To maxcol
            tipocolonna = Tabella.TableStyles(0).GridColumnStyles(lin).GetType()
            tiponome = tipocolonna.name
            Select Case tiponome
                Case "RENRILIONoEditTextBoxColumn"
                    Noedittextbox = Tabella.TableStyles(0).GridColumnStyles(lin)
                    Noedittextbox.RowBackColor(riga) = Colore
                Case "RENRILIOEditTextBoxColumn"
                    EdittextBox = Tabella.TableStyles(0).GridColumnStyles(lin)
                    EdittextBox.RowBackColor(riga) = Colore
                Case "RENRILIOMaskEditTextBoxColumn"
                    maskedittextbox = Tabella.TableStyles(0).GridColumnStyles(lin)
                    maskedittextbox.RowBackColor(riga) = Colore
                Case "RENRILIOComboBoxColumn"
                    combobco = Tabella.TableStyles(0).GridColumnStyles(lin)
                    combobco.RowBackColor(riga) = Colore
                Case "RENRILIOBooleanColumn"
                    Booleanc = Tabella.TableStyles(0).GridColumnStyles(lin)
                    Booleanc.RowBackColor(riga) = Colore
                Case "RENRILIOImageColumn"
                    imagec = Tabella.TableStyles(0).GridColumnStyles(lin)
                    imagec.RowBackColor(riga) = Colore
            End Select
        Next lin
    End Sub

    ''' <summary>
    ''' Scales ValAtt into a 0-100 percentage of the range: min 0, max 200, current 50 gives 25. A
    ''' zero range or a value outside the range makes the assignment fail, and the inner Try drops
    ''' it so the bar keeps its previous value.
    ''' </summary>
    Public Sub PosizionaProgressBar(ByVal PrgBar As ProgressBar, ByVal ValMinImp As Long, ByVal ValMaxImp As Long, ByVal ValAtt As Long)
        Dim TotCiclo As Long
        Dim Ciclo As Long
        Try
            TotCiclo = ValMaxImp - ValMinImp
            Ciclo = ValAtt - ValMinImp
            PrgBar.Minimum = 0
            PrgBar.Maximum = 100
            Try
                PrgBar.Value = Int((Ciclo * 100) / TotCiclo)
            Catch
            End Try
        Catch
            ControllaErrori("Sub PosizionaProgressBar of Module Program")
        End Try
    End Sub

    ''' <summary>
    ''' The title is written and coloured red before the body is appended. lung records where the
    ''' body starts so that only the appended text turns black; the selection is cleared at the end.
    ''' </summary>
    Public Sub ImpostaStileLegenda(ByVal TxtBox As RichTextBox, ByVal Titolo As String, ByVal Testo As String)
        Dim lung As Long
        Try
            TxtBox.BorderStyle = BorderStyle.FixedSingle
            TxtBox.BackColor = System.Drawing.SystemColors.Control
            TxtBox.TabStop = False
            TxtBox.Text = Titolo & vbNewLine
            TxtBox.SelectionStart = 0
            TxtBox.SelectionLength = Len(TxtBox.Text)
            TxtBox.SelectionColor = System.Drawing.Color.Red
            lung = Len(TxtBox.Text)
            TxtBox.AppendText(Testo)
            TxtBox.SelectionStart = lung
            TxtBox.SelectionLength = Len(TxtBox.Text)
            TxtBox.SelectionColor = System.Drawing.Color.Black
            TxtBox.SelectionStart = 0
            TxtBox.SelectionLength = 0
            TxtBox.ReadOnly = True
        Catch
            ControllaErrori("Sub ImpostaStileLegenda of Module Program")
        End Try
    End Sub
    ''' <summary>
    ''' Places the frame 100 units from the top-left corner with the same margin on the opposite
    ''' sides; if the form is too small, AdattaHeightEWidth gives a size of 0.
    ''' </summary>
    Public Sub ImpostaDimensFramePrinc(ByVal FramePrincipale As GroupBox, ByVal frmpass As System.Windows.Forms.Form)
        Try
            FramePrincipale.Top = 100
            FramePrincipale.Left = 100
            FramePrincipale.Height = AdattaHeightEWidth(frmpass.Height - (FramePrincipale.Top * 2))
            FramePrincipale.Width = AdattaHeightEWidth(frmpass.Width - (FramePrincipale.Left * 2))
        Catch
            ControllaErrori("Sub ImpostaDimensFramePrinc of Module Program")
        End Try
    End Sub

    ''' <summary>
    ''' Microsoft.VisualBasic.Collection is one-based, so removing index 1 until Count is 0 empties
    ''' it from the front.
    ''' </summary>
    Public Sub SvuotaCollection(ByRef coll As Microsoft.VisualBasic.Collection)
        Try
            While coll.Count <> 0
                coll.Remove(1)
            End While
        Catch
            ControllaErrori("Sub SvuotaCollection of Module Program")
        End Try
    End Sub

    ''' <summary>
    ''' Writes StrPass from right to left into a digit mask, jumping over the dots. With mask length
    ''' 8 the mask is "00.000.000" and the dots sit at MaxLin-3 and MaxLin-7 (positions 7 and 3), so
    ''' "12345" gives "00.012.345". Unused mask positions keep their "0", and the input must not
    ''' have more digits than the mask.
    ''' </summary>
    Public Function VisualizzaStrMascherata(ByVal StrPass As String, ByVal Lungmaschera As Long) As String
        Dim Lin As Long
        Dim Lin2 As Long
        Dim MaxLin As Long
        Dim Mascherafinale As String
        Try
            If Lungmaschera = 8 Then
                Mascherafinale = "00.000.000"
            Else
                Mascherafinale = "000.000.000"
            End If
            MaxLin = Len(Mascherafinale)
            Lin2 = MaxLin
            For Lin = Len(StrPass) To 1 Step -1
                'se il lin2 è uguale a il puinto occorrerà aumentare di uno il lin 2
                If (Lin2 = MaxLin - 3) Or (Lin2 = MaxLin - 7) Then
                    Lin2 = Lin2 - 1
                End If

                Mid(Mascherafinale, Lin2, 1) = Mid(StrPass, Lin, 1)
                Lin2 = Lin2 - 1
            Next Lin
            VisualizzaStrMascherata = Mascherafinale
        Catch
            ControllaErrori("Function VisualizzaStrMascherata of Module Program")
        End Try
    End Function

    Public Sub AssegnaHelpAForm(ByVal frmpass As System.Windows.Forms.Form, ByVal NumId As GestForm.FormNumber)
        'associa l'help dei controlli della form
        Dim Lin As Long
        Try
            For Lin = 0 To frmpass.Controls.Count - 1
            Next
        Catch
            ControllaErrori("Sub AssegnaHelpAForm of Module Program")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the help file for the current language when it exists under DirCorrente and otherwise
    ''' the ITA file. DirCorrente is joined directly, so it must end with a path separator. HProv is
    ''' late-bound and must offer HelpNamespace, SetHelpNavigator and SetHelpKeyword.
    ''' </summary>
    Public Sub AssegnaHelp(ByRef FrmPass As Object, ByRef HProv As Object, ByVal nameKey As String)
        'associa l'help dei controlli della form
        If File.Exists(DirCorrente & "Help\9SW0YWW" & CStr(4) & lingua & ".chm") Then
            HProv.HelpNamespace = DirCorrente & "Help\9SW0YWW" & CStr(4) & lingua & ".chm"
        Else
            HProv.HelpNamespace = DirCorrente & "Help\9SW0YWW" & CStr(4) & "ITA" & ".chm"
        End If
        HProv.SetHelpNavigator(FrmPass, HelpNavigator.Topic)
        HProv.SetHelpKeyword(FrmPass, nameKey)
    End Sub


    ''' <summary>
    ''' eXclusive OR;calcola lo XOR della stringa;tiene conto dei doppi DLE (10 esadecimale) nella stringa
    ''' </summary>
    ''' <param name="s">stringa da checksummare</param>
    ''' <param name="StringaConDoppiDLE">se True indica OGNI DLE va considerato 2 volte, se False viene
    ''' considerata 1 volta (serve nelle stringhe ricevute/mandate POrte-vetture</param>
    ''' <returns>byte contenente il checksum calcolato(valore tra 0 e 255)</returns>
    Public Function Exor(ByVal s As String, ByVal StringaConDoppiDLE As Boolean) As Byte
        Dim i As Integer
        Dim Carattere As Integer
        Dim checksum As Integer = 0
        Try
            ' XORs the character codes of s: "AB" gives 65 Xor 66 = 3.
            For i = 1 To Len(s)
                Carattere = Asc(Mid(s, i, 1))
                checksum = checksum Xor Carattere
                ' The constant compared here has the value &H10, the DLE code. With the flag set,
                ' the For counter is advanced past the character after a DLE, so only the first
                ' DLE of each doubled pair enters the checksum: Chr(16) & Chr(16) & "A" gives 16
                ' Xor 65 = 81, while without the flag it gives 65.
                If Carattere = HH_TP_HELP_CONTEXTMENU And StringaConDoppiDLE = True Then
                    i = i + 1
                End If
            Next i
            Exor = checksum
        Catch
            ControllaErrori("Function Exor of Module Program")
        End Try
    End Function

    ''' <summary>
    ''' funzione che scrive il Valore su file ini (inifile locale nella cartella comune su server)
    ''' </summary>
    ''' <param name="ini">file ini da leggere</param>
    ''' <param name="Section">sezione del file</param>
    ''' <param name="Key">valore della chiave</param>
    ''' <param name="DefValore">valore da scrivere</param>
    ''' <returns>Stringa momenntito sul disco</returns>
    Public Function ScriviCampoIni(ByVal ini As cInifile, ByVal Section As String, ByVal Key As String, ByVal DefValore As String) As String
        'funzione provvisoria
        Try
            ' Assigns DefValore for Section/Key and returns Value as read right after the
            ' assignment.
            With ini
                .Section = Section
                .Key = Key
                .Value = DefValore
                Return .Value
            End With
        Catch
            ControllaErrori("Function ScriviCampoIni of Module Program")
        End Try
    End Function

    Public Sub AssegnaProprietaFont(ByVal fontprop As TypeFontSizeColor, ByVal Oggetto As Object)
        Try
        Catch
            ControllaErrori("Sub AssegnaProprietaFont of Module Program")
        End Try
    End Sub

    'routine posizionamento su controllo
    Public Sub PosizionaSuControllo(ByVal Nuovo As Windows.Forms.Form, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Dim lin As Integer
        Try
            ' Starts the recursive search from each top-level control of the form.
            For lin = 0 To Nuovo.Controls.Count - 1
                RicorsCercaControllo(Nuovo.Controls(lin), PosizControllo, PosizIndice)
            Next
        Catch
            ControllaErrori("Sub PosizionaSuControllo of Module Program")
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search for the control named PosizControllo. A match gets TabIndex 0 and focus,
    ''' and the search below that control stops only when its Tag also equals PosizIndice.
    ''' </summary>
    Public Sub RicorsCercaControllo(ByVal controllo As Windows.Forms.Control, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Dim Lin3 As Integer
        ' The "Or Lin3 = 0" part makes the body run once even for controls with no children, so
        ' leaf controls are also checked by name; a matching container is checked again on each
        ' pass over its children.
        Do While (Lin3 < controllo.Controls.Count) Or (Lin3 = 0)
            If controllo.Controls.Count <> 0 Then
                RicorsCercaControllo(controllo.Controls(Lin3), PosizControllo, PosizIndice)
            End If
            'cerca il controllo
            If controllo.Name = CStr(PosizControllo) Then
                controllo.TabIndex = 0
                Try
                    controllo.Select()
                Catch ex As Exception

                End Try
                If Not IsNothing(controllo.Tag) Then
                    If controllo.Tag = PosizIndice Then
                        ' Exit Sub ends only this level of the recursion; the caller's loop goes
                        ' on with the remaining sibling controls.
                        Exit Sub
                    End If
                End If
            End If
            Lin3 = Lin3 + 1
        Loop
    End Sub

End Module
