' Shows and edits the client fields of a GarvoTorLib.StrSingle record inside an MDI child form.
' inizializza must run first: it stores the record, takes the MDI parent, loads captions from the
' "PagCliente" string table and shows the name and code boxes only for a nonzero Superutente.
' Aggiorna then copies the record into the three boxes. From then on each box's TextChanged
' handler writes its text back into localstrutt. Pressing Escape hands focus back to the parent
' form.
Imports GarvoTorLib
Imports System.Data.OleDb
Imports ADODB


Public Class FrmInfoCliente

	Public Sub New()
		MyBase.New()

		'Chiamata richiesta da Progettazione Windows Form.
		InitializeComponent()

		GestForm.AggiungiFormDaLista(Me)

		'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
	End Sub

  Private Const nometabpag As String = "PagCliente"
  Private localstrutt As GarvoTorLib.StrSingle
  Private AbilitaRedim As Boolean
  ''' <summary>
  ''' Declared without a type, so the Escape handler's RisettaFuoco call is resolved late-bound on
  ''' whatever MdiParent was at inizializza time.
  ''' </summary>
  Private FrmPadre
  Public GiaAttivato As Boolean

  '***************************************************************************************
  ' uso di risettaFuoco
  '***************************************************************************************
  Private Sub FrmInfoCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    ' Any other key is left unhandled, so normal typing in the boxes still reaches them.
    If e.KeyCode = Keys.Escape Then
      FrmPadre.RisettaFuoco()
    Else
      e.Handled = False
    End If

  End Sub
  '***************************************************************************************
  ' inizializzazione del form
  '***************************************************************************************

  Public Sub inizializza(ByVal struttsingle As GarvoTorLib.StrSingle)

    Try

      localstrutt = struttsingle

      ' The parent is captured here, not in New, because MdiParent is only known once the form has
      ' been attached to its container.
      FrmPadre = Me.MdiParent

      ' LeggiStr takes a string number and the table name, so the caption, header label and two
      ' labels all come from "PagCliente".
      Text = Program.LeggiStr(5, nometabpag)

      LblIntest.Text = Program.LeggiStr(10, nometabpag)
      Program.AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, LblIntest)

      LblNomCli.Text = Program.LeggiStr(11, nometabpag)
      Program.AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, LblNomCli)

      LblCodADHOC.Text = Program.LeggiStr(12, nometabpag)
      Program.AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, LblCodADHOC)

      ' A zero Superutente hides both the internal client name and the ADHOC code, label and box
      ' alike; only the header field stays visible.
      If ModPlugFirmVeicolare.Superutente = 0 Then
        LblNomCli.Visible = False
        TxtNomCli.Visible = False
        LblCodADHOC.Visible = False
        TxTCodADHOC.Visible = False
      Else
        LblNomCli.Visible = True
        TxtNomCli.Visible = True
        LblCodADHOC.Visible = True
        TxTCodADHOC.Visible = True
      End If

      ' Filling the boxes raises each TextChanged handler, which writes the same values straight
      ' back into localstrutt.
      Aggiorna()

    Catch
      Program.ControllaErrori("Sub inizializza of Form FrmInfoCliente")
    End Try

  End Sub

  Public Sub Aggiorna()


    AggiornaPagina()

  End Sub

  Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

  End Sub

  ''' <summary>
  ''' Reads only cliente_s, nome_cliente_int and codice_adhoc; no other field of the record is shown
  ''' here.
  ''' </summary>
  Private Sub AggiornaPagina()
    TxtIntest.Text = localstrutt.cliente_s
    TxtNomCli.Text = localstrutt.nome_cliente_int
    TxTCodADHOC.Text = localstrutt.codice_adhoc
  End Sub

  Private Sub TxTCodADHOC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxTCodADHOC.Enter

    Try
      TxTCodADHOC.SelectAll()
    Catch
      Program.ControllaErrori("Sub TxTCodADHOC_Enter of Form FrmInfoCliente")
    End Try

  End Sub

  ''' <summary>
  ''' Keeps only ASCII digits (48 to 57), so "12a3" becomes "123" and the record gets "123". When
  ''' nothing is left, IsNumeric fails and the record gets an empty string. The designer caps this
  ''' box at 8 characters.
  ''' </summary>
  Private Sub TxTCodADHOC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxTCodADHOC.TextChanged

    Try

      Dim i, a As Integer
      Dim newstr As String = ""

      For i = 1 To Len(TxTCodADHOC.Text)
        a = Asc(Mid(TxTCodADHOC.Text, i, 1))
        If a >= 48 And a <= 57 Then
          newstr += Mid(TxTCodADHOC.Text, i, 1)
        End If
      Next

      ' When a character was dropped, this assignment raises TextChanged again; that second pass
      ' finds only digits and leaves the text as it is.
      TxTCodADHOC.Text = newstr
      If IsNumeric(TxTCodADHOC.Text) Then
        localstrutt.codice_adhoc = TxTCodADHOC.Text
      Else
        localstrutt.codice_adhoc = ""
      End If

    Catch
      Program.ControllaErrori("Sub TxTCodADHOC_TextChanged of Form FrmInfoCliente")
    End Try

  End Sub


  Private Sub TxtIntest_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIntest.Enter

    Try
      TxtIntest.SelectAll()

    Catch
      Program.ControllaErrori("Sub TxtIntest_Enter of Form FrmInfoCliente")
    End Try

  End Sub

  Private Sub TxtIntest_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIntest.TextChanged

    Try

      Dim i As Integer
      Dim newstr As String = ""

      ' Every character is copied unchanged, so newstr always equals the box text and the record
      ' gets exactly what was typed.
      For i = 1 To Len(TxtIntest.Text)
        newstr += Mid(TxtIntest.Text, i, 1)
      Next

      TxtIntest.Text = newstr
      localstrutt.cliente_s = TxtIntest.Text

    Catch
      Program.ControllaErrori("Sub TxtIntest_TextChanged of Form FrmInfoCliente")
    End Try

  End Sub

  Private Sub TxtNomCli_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNomCli.Enter

    Try
      TxtNomCli.SelectAll()

    Catch
      Program.ControllaErrori("Sub TxtNomCli_Enter of Form FrmInfoCliente")
    End Try

  End Sub

  Private Sub TxtNomCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNomCli.TextChanged

    Try

      Dim i As Integer
      Dim newstr As String = ""

      ' Same plain copy as the header box: nome_cliente_int receives the name text unfiltered,
      ' empty text included.
      For i = 1 To Len(TxtNomCli.Text)
        newstr += Mid(TxtNomCli.Text, i, 1)
      Next

      TxtNomCli.Text = newstr
      localstrutt.nome_cliente_int = TxtNomCli.Text

    Catch
      Program.ControllaErrori("Sub TxtNomCli_TextChanged of Form FrmInfoCliente")
    End Try

  End Sub

End Class
