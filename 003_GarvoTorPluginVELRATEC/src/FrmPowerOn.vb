' Builds one part of a Windows Forms window: fields for a tabbed layout of group boxes, panels,
' labels, a checked list, a rich text box, a password text box and many drop-down lists, plus a
' few state fields, a constructor and disposal. The constructor first runs the designer's
' InitializeComponent. It then clears inizializzato, moves LblAccSucc to a top offset of 15
' pixels, and finally registers the new instance through GestForm.AggiungiFormDaLista. That order
' matters because the control fields hold Nothing until InitializeComponent assigns them. Dispose
' releases the components container when there is one, and always passes on to the base form.
Imports RenrilioLib.DB.Functions
Imports RenrilioLib.DB.Definition
Imports RenrilioLib.MessageBox
Imports RenrilioLib.DataGrid
Imports RenrilioLib


Partial Public Class FrmPowerOn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control field is declared WithEvents, so handlers written with a Handles clause stay
    ''' tied to whatever object the field holds. Assigning a different control to one of these
    ''' fields moves those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TabControl shows the contents of one page at a time, so controls placed on a page that is
    ''' not selected are hidden but still exist and keep their values.
    ''' </summary>
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage

    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A CheckedListBox tracks each item's check mark apart from its selection, so code reading it
    ''' must use the checked-item collections rather than the selected ones.
    ''' </summary>
    Friend WithEvents LstPowerOn As System.Windows.Forms.CheckedListBox
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RTBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LblAccSucc As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LblPrimaAcc As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Eight settings use two combo boxes whose names differ only by a final P or S, each pair with
    ''' one label: VolFonia, DualWatch, GrScan, Squelch, Part, CanPart, VolToni and AvvAcus. A
    ''' change to one of these settings usually has to touch both boxes of its pair.
    ''' </summary>
    Friend WithEvents CmbVolFoniaS As System.Windows.Forms.ComboBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents CmbVolFoniaP As System.Windows.Forms.ComboBox
    Friend WithEvents LblSpkMic As System.Windows.Forms.Label
    Friend WithEvents CmbSpkMic As System.Windows.Forms.ComboBox
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents LblDualWatch As System.Windows.Forms.Label
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents CmbAlIn As System.Windows.Forms.ComboBox
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents LblPassword As System.Windows.Forms.Label
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A plain TextBox; whether typed characters are masked depends on its PasswordChar or
    ''' UseSystemPasswordChar setting, not on its type.
    ''' </summary>
    Friend WithEvents TxtPassword As System.Windows.Forms.TextBox
    ''' <summary>
    ''' LblPot25 and LblPot10 match the 25 and 10 suffixes of CmbPotMin, CmbPotMed and CmbPotMax,
    ''' giving six combo boxes in three pairs that sit under the LblPotMin, LblPotMed and LblPotMax
    ''' labels.
    ''' </summary>
    Friend WithEvents LblPot25 As System.Windows.Forms.Label
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents CmbDualWatchP As System.Windows.Forms.ComboBox
    Friend WithEvents CmbDualWatchS As System.Windows.Forms.ComboBox
    Friend WithEvents LblGrScan As System.Windows.Forms.Label
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents CmbGrScanP As System.Windows.Forms.ComboBox
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents CmbGrScanS As System.Windows.Forms.ComboBox
    Friend WithEvents LblSquelch As System.Windows.Forms.Label
    Friend WithEvents CmbSquelchP As System.Windows.Forms.ComboBox
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents CmbSquelchS As System.Windows.Forms.ComboBox
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents LblPart As System.Windows.Forms.Label
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents CmbPartP As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPartS As System.Windows.Forms.ComboBox
    Friend WithEvents LblCanPart As System.Windows.Forms.Label
    Friend WithEvents CmbCanPartP As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCanPartS As System.Windows.Forms.ComboBox
    Friend WithEvents LblVolToni As System.Windows.Forms.Label
    Friend WithEvents CmbVolToniP As System.Windows.Forms.ComboBox
    Friend WithEvents CmbVolToniS As System.Windows.Forms.ComboBox
    Friend WithEvents CmbAvvAcusP As System.Windows.Forms.ComboBox
    Friend WithEvents LblAvvAcus As System.Windows.Forms.Label
    Friend WithEvents CmbAvvAcusS As System.Windows.Forms.ComboBox
    Friend WithEvents LblVolFonia As System.Windows.Forms.Label
    Friend WithEvents LblPot10 As System.Windows.Forms.Label
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents CmbPotMin10 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPotMin25 As System.Windows.Forms.ComboBox
    Friend WithEvents LblPotMin As System.Windows.Forms.Label
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents CmbPotMed10 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel47 As System.Windows.Forms.Panel
    Friend WithEvents LblPotMed As System.Windows.Forms.Label
    Friend WithEvents CmbPotMed25 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPotMax10 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel49 As System.Windows.Forms.Panel
    Friend WithEvents LblPotMax As System.Windows.Forms.Label
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents CmbPotMax25 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel51 As System.Windows.Forms.Panel
    Friend WithEvents Panel66 As System.Windows.Forms.Panel
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents Panel67 As System.Windows.Forms.Panel
    Friend WithEvents Panel68 As System.Windows.Forms.Panel
    Friend WithEvents Panel69 As System.Windows.Forms.Panel
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents Panel70 As System.Windows.Forms.Panel
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents LblMinVolFonia As System.Windows.Forms.Label
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents Panel71 As System.Windows.Forms.Panel
    Friend WithEvents CmbMinVolFonia As System.Windows.Forms.ComboBox
    Friend WithEvents Panel72 As System.Windows.Forms.Panel
    Friend WithEvents Panel56 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbContrLCD As System.Windows.Forms.ComboBox
    Friend WithEvents LblContrLCD As System.Windows.Forms.Label
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents Panel58 As System.Windows.Forms.Panel
    Friend WithEvents Panel48 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel59 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel60 As System.Windows.Forms.Panel
    Friend WithEvents Panel62 As System.Windows.Forms.Panel
    Friend WithEvents Panel61 As System.Windows.Forms.Panel
    Friend WithEvents Panel63 As System.Windows.Forms.Panel
    Friend WithEvents Panel64 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel65 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A HelpProvider adds help properties to other controls and shows their help when the user
    ''' presses F1 while one of those controls has focus.
    ''' </summary>
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents LblAlIn As System.Windows.Forms.Label
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox

    Private Const nometabpag As String = "PagPowerOn"
    ''' <summary>
    ''' Declared with Dim at class level, so it is Private. It already defaults to False, and the
    ''' constructor sets it to False again explicitly.
    ''' </summary>
    Dim inizializzato As Boolean

    Private localstrutt As StrSingle

    Private AbilitaRedim As Boolean
    ''' <summary>
    ''' Typed as Object, so it accepts any reference; calling its members needs either a cast or
    ''' late binding.
    ''' </summary>
    Private FrmPadre As Object
    ''' <summary>
    ''' Starts at 0, and the constructor leaves it unchanged.
    ''' </summary>
    Private Loc_Contr_LCD As Integer
    ''' <summary>
    ''' Public, so code outside the form can read and set it; it starts as False, and the
    ''' constructor does not change it.
    ''' </summary>
    Public GiaAttivato As Boolean

    ''' <summary>
    ''' Holds components that must be disposed together with the form. It stays Nothing unless
    ''' something assigns it, which is why Dispose tests it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "     Codice prof."
    ''' <summary>
    ''' The steps in this constructor must keep their order: the label move needs the controls that
    ''' InitializeComponent creates, and registration should see a finished form.
    ''' </summary>
    Public Sub New()
        ' Runs the Form base constructor before the designer code or any of this class's own setup
        ' touches the form.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        inizializzato = False

        'spostamento iniziale label messaggio accumulatore
        LblAccSucc.Top = 15

        ' Registration comes last, so the list receives a form whose controls already exist and
        ' whose label is already moved. Each new instance registers itself, and Dispose below does
        ' not remove it from the list.
        GestForm.AggiungiFormDaLista(Me)  ' inserito per abilitare la gestione multipla form contemporanei

    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the Nothing test when disposing is False. Managed objects are only
        ' released on an explicit Dispose call, not on a finalizer call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form always releases its own resources and child
        ' controls, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
