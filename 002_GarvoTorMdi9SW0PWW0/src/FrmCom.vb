' Lets the user choose a serial port from Com 1 to Com 255 and saves the choice. inizializza loads
' the captions and fills the list, then Aggiorna selects the shared ComPort, and each selection
' writes ComPort back to the user's ini file.
Option Strict Off
Option Explicit On
Imports GarvoTor.Funzioni
Imports Microsoft.Win32
Imports GarvoTor.FunzioniGrafiche

Public Class FrmCom

    Const nometab As String = "RenrilioPrg"

    Public Sub inizializza()
        Dim Ind As Integer

        Me.Text = LeggiStr(30, nometab)
        Label1.Text = LeggiStr(30, nometab)
        Label1.ForeColor = Color.Red
        LblCom.Text = LeggiStr(31, nometab)

        ComboCom.Items.Clear()

        ' The item at index i reads "Com i+1", so "Com 3" sits at index 2.
        For Ind = 1 To 255
            ComboCom.Items.Add("Com " & Ind)
        Next Ind

        Aggiorna()

    End Sub

    Public Sub Aggiorna()

        ' Changing the index raises SelectedIndexChanged, which rewrites the same ComPort to the
        ' ini file.
        ComboCom.SelectedIndex = ComPort - 1

    End Sub


    Private Sub ComboCom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCom.SelectedIndexChanged

        Dim MyIniFile As New cInifile

        ' Index 2 gives ComPort 3.
        ComPort = ComboCom.SelectedIndex + 1
        MyIniFile.Path = DirUtente & "\RenrilioUser.ini"
        ScriviCampoIni(MyIniFile, "Opzioni", "ComPort", ComPort)

        MyIniFile = Nothing
    End Sub
End Class
