Option Strict Off
Option Explicit On
''' <summary>
''' The page of the 15 stored SMS texts (StrSMS): one row a text, its number and the text, which
''' goes into the structure as it is typed in the cell.
''' </summary>
Public Class FrmSMS

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Fifteen rows, the row number being the index into SMS.
        For I_local As Integer = 1 To 15
            DTSMS.Rows.Add(DTSMS.NewRow)
        Next

        ImpostazioniBaseDataGrid(TblSMS)

    End Sub

    Private LocStr As StrSMS
    Private Const nometabpag As String = "PagSMS"

    Public Sub inizializza(ByVal loc_strutt As StrSMS)

        LocStr = loc_strutt

        Me.Text = Program.LeggiStr(0, nometabpag)
        TblSMS.CaptionText = Program.LeggiStr(1, nometabpag)
        TblSMS.TableStyles(0).GridColumnStyles(0).HeaderText = Program.LeggiStr(2, nometabpag)
        TblSMS.TableStyles(0).GridColumnStyles(1).HeaderText = Program.LeggiStr(3, nometabpag)

        ' A text takes one block of 95 characters in the image (StrSMS.WriteReadSrecord).
        RenrilioEditTextBoxColumn1.TextMod.MaxLength = 95

        Aggiorna()

    End Sub

    Public Sub Aggiorna()

        For riga As Integer = 0 To DTSMS.Rows.Count - 1
            DTSMS.Rows(riga).Item(0) = CStr(riga + 1)
            DTSMS.Rows(riga).Item(1) = LocStr.SMS(riga)
        Next

    End Sub

    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

    End Sub

    Private Sub RenrilioEditTextBoxColumn1_TextChanged(ByVal Value As String) Handles RenrilioEditTextBoxColumn1.TextChanged
        DTSMS.Rows(TblSMS.CurrentCell.RowNumber).Item(1) = Value
        LocStr.SMS(TblSMS.CurrentCell.RowNumber) = Value
    End Sub

End Class
