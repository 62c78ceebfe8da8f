' Lets the user pick a front panel configuration from the .dat files in a folder, previews it in
' Front1, and on OK saves the choice to the user's CfgUser.ini. inizializza fills local_strutt
' with 256 event strings and ListaIniFile with file names kept in the same order as List1's items.
' Each time the selection changes, EseguiComandiCambioIndice reads those collections to refresh
' the preview. OK also sets the main window's background image from a folder named after the
' chosen file.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports GarvoTor.Plugin_VELRATEC.ModulePrinc

Public Class FrmTipoFront
    Inherits System.Windows.Forms.Form


    Private Const nometabpag As String = "PagFrmPrinc"
    ''' <summary>
    ''' Event strings from the "eventi" table for indexes 0 to 255, handed to Front1 on every
    ''' preview.
    ''' </summary>
    Private local_strutt As New CollectionEMC
    ''' <summary>
    ''' Bare file names stored in List1's order, so a list index selects its file.
    ''' </summary>
    Private ListaIniFile As New CollectionEMC
    ''' <summary>
    ''' Joined to a file name with no separator added, so the folder passed in must end with one.
    ''' </summary>
    Private diratt As String

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()

        AssegnaHelpAForm(Me, GestForm.FormNumber.ConstFrmTipoFront)

    End Sub

#End Region

    Private Sub FrmTipoFront_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub

    Private Sub FrmTipoFront_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EseguiComandiCambioIndice()

    End Sub
    Public Sub inizializza(ByVal StrPass As String)
        Dim i As Integer
        Dim Lst() As String
        Dim rdbstr As New RdBStringhe

        Me.Text = LeggiStr(250, nometabpag)
        diratt = StrPass
        Call rdbstr.InizializzaDbStr(DirFirmwareCorrente + "FrmSpec.dat", 2, lingua)

        local_strutt.Clearall()
        For i = 0 To 255
            local_strutt.Add(rdbstr.LeggiStr(i, "eventi"), i)
        Next

        ListaIniFile.Clearall()

        ' Each file found adds one entry to ListaIniFile and one to List1, keeping the two
        ' aligned.
        Lst = Directory.GetFiles(StrPass, "*.dat")

        For i = 0 To Lst.GetUpperBound(0)
            ListaIniFile.Add(Path.GetFileName(Lst(i)), -1)
            List1.Items.Add(RicavaNomeFront(Lst(i)))
            List1.SelectedIndex = 0
        Next

        Me.Label1.Text = LeggiStr(200, nometabpag)

        Me.CmdOK.Text = LeggiStr(201, nometabpag)
        Me.CmdESCI.Text = LeggiStr(202, nometabpag)
        AssegnaHelp(Me, HelpProvider1, "SelezioneFrontale.htm")

    End Sub


    Private Function RicavaNomeFront(ByVal nomefile As String) As String
        Dim myCFG As New ClsCfg
        Dim res As DataSet = New DataSet

        myCFG.ApriDB(nomefile, res)

        ' The display name is the Image field of the first Global row without ".gif", so
        ' "Front12.gif" is shown as "Front12".
        RicavaNomeFront = Replace(res.Tables("Global").Rows(0)("Image"), ".gif", "")

    End Function

    Private Sub EseguiComandiCambioIndice()
        Front1.inizializza(diratt & ListaIniFile.item(List1.SelectedIndex), local_strutt)
        Front1.CambiaDimensione(110)
        Front1.ImageVisible = True
        Front1.Refresh()
        Front1.Visible = True
    End Sub


    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        EseguiComandiCambioIndice()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub CmdESCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdESCI.Click
        Me.Visible = False
        Dispose(True)

    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim estensione, tmp As String

        ' Stored in the shared nomefileini so later steps use the chosen file.
        nomefileini = ListaIniFile.item(List1.SelectedIndex)

        ModificaIniCfgFile()

        Try
            estensione = Path.GetExtension(nomefileini)
            ' For "Alpha.dat" the extension is ".dat", so tmp is "Alpha" and the image path ends
            ' in "PlugFr\Alpha\product.gif".
            tmp = nomefileini.Substring(0, nomefileini.Length - estensione.Length)
            MdiFrmPrinc.modificaimmaginesfondo(DirCorrente + "PlugFr\" + tmp + "\" + "product.gif")
        Catch ex As Exception
        End Try

        Try
            ' Errors are swallowed so the form is still disposed.
            If Not IsNothing(MdiFrmPrinc) Then GestForm.CloseAllChild()
        Catch ex As Exception
        End Try
        Dispose(True)


    End Sub

    Private Sub ModificaIniCfgFile()
        Dim ini As cInifile

        ini = New cInifile

        With ini
            .Path = DirUtente & "\" & "CfgUser.ini"
            ' nomefileini takes whatever ScriviCampoIni returns after writing NomeFront in the
            ' Global section.
            nomefileini = ScriviCampoIni(ini, "Global", "NomeFront", nomefileini)
        End With

        ini = Nothing
    End Sub

End Class
