' Presents a list of entries in a dialog and records which one the user confirmed. A caller fills
' List1 through one of the inizializza overloads or through CreaListaSrec, then reads
' ElementoSelez once the form closes.
Option Strict On
Option Explicit On

Imports emcCom
Public Class FrmLista
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


    ''' <summary>
    ''' Set to -1 by both inizializza overloads; OK and double-click store SelectedIndex + 1, so the
    ''' first row gives 1 and confirming with no row selected gives 0.
    ''' </summary>
    Public ElementoSelez As Long
    ''Inizializzazione del FORM 
    Public Sub inizializza(ByVal CollPass As CollectionEMC)
        Dim NumElem As Long
        Dim TmpColl As New CollectionEMC

        ' Captions are read by index from the string table "Timer"; the StringCollection overload
        ' leaves the captions as they are.
        Me.Text = LeggiStr(50, "Timer")
        CmdOK.Text = LeggiStr(51, "Timer")
        CmdAnnulla.Text = LeggiStr(52, "Timer")
        ElementoSelez = -1
        TmpColl = CollPass
        List1.Items.Clear()
        For NumElem = 0 To TmpColl.Count - 1
            List1.Items.Add(CollPass.Item(CInt(NumElem)))
        Next
        TmpColl = Nothing

    End Sub
    Public Sub inizializza(ByVal CollPass As Specialized.StringCollection)
        Dim NumElem As Long
        Dim TmpColl As New Specialized.StringCollection

        ElementoSelez = -1
        TmpColl = CollPass
        List1.Items.Clear()
        For NumElem = 0 To TmpColl.Count - 1
            List1.Items.Add(CollPass.Item(CInt(NumElem)))
        Next
        TmpColl = Nothing

    End Sub
    Public Sub CreaListaSrec(ByVal atmp As MapSrec)
        Dim NumElem As Long
        Dim OldColl  As New CollectionEMC

        atmp.map.CreateListVar(OldColl, 0)
        ' The form is shown before the list is filled, and ElementoSelez is not reset here, so it
        ' keeps any earlier value.
        Me.Show()

        List1.Items.Clear()
        For NumElem = 0 To OldColl.Count - 1
            List1.Items.Add(OldColl.Item(CInt(NumElem)))
        Next

    End Sub


    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        ElementoSelez = List1.SelectedIndex + 1
        Me.Close()
    End Sub

    Private Sub CmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAnnulla.Click
        ' Leaves ElementoSelez unchanged, which is -1 after inizializza.
        Me.Close()


    End Sub

    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        ElementoSelez = List1.SelectedIndex + 1
        Me.Close()
    End Sub


End Class
