' A user control for choosing a serial link: port type (RS232 or RS485), a COM port from 1 to 40
' and a device ID. Inizializza fills the captions through LeggiStr and sets the first selections.
' After that, the combo and text box handlers copy each change into the public fields and raise
' ModifyVar, so the host can read the new values. The button opens an RS485 link at 115200 and
' lets the user pick a device ID from FrmListaPerif.
Option Explicit On 

Public Class UcSceltaCom
    Const nometabpag As String = "PagSceltaCOM"
    ''' <summary>
    ''' Upper limit for the device ID; TxtIDPerif_TextChanged clamps larger entries to this value.
    ''' </summary>
    Const IDPerif As Integer = 16777215
    Dim En485 As Boolean
    Public TipoSerialeSelez As Integer
    Public PortaNumero As Integer
    Public ID_Periferica As Integer
    Public Enum typeinterface
        interface_RS232
        interface_RS485
    End Enum

    Public Event ModifyVar()

    ''' <summary>
    ''' Turning RS485 off forces the port type back to index 0 and locks the combo. The Try covers a
    ''' combo that is still empty before Inizializza has filled it.
    ''' </summary>
    Public Property ablita485() As Boolean
        Get
            Return En485
           
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                En485 = True
                CmbPortType.Enabled = True
            Else
                En485 = False
                Try
                    CmbPortType.SelectedIndex = 0
                Catch ex As Exception

                End Try

                CmbPortType.Enabled = False
            End If

        End Set
    End Property
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Maps 0 to RS232, 1 to RS485 and any other value to RS232, then calls the enum overload.
    ''' </summary>
    Public Sub Inizializza(ByVal tiposer As Integer, ByVal portnum As Integer, ByVal IDperif As Integer)
        Select Case tiposer
            Case 0
                Inizializza(typeinterface.interface_RS232, portnum, IDperif)
            Case 1
                Inizializza(typeinterface.interface_RS485, portnum, IDperif)
            Case Else
                Inizializza(typeinterface.interface_RS232, portnum, IDperif)
        End Select

    End Sub
    Public Sub Inizializza(ByVal tiposer As typeinterface, ByVal portnum As Integer, ByVal IDperif As Integer)
        Dim i As Integer

        LblPortType.Text = LeggiStr(10, nometabpag)
        CmbPortType.Items.Clear()
        CmbPortType.Items.Add(LeggiStr(20, nometabpag))
        CmbPortType.Items.Add(LeggiStr(21, nometabpag))
        LblComPort.Text = LeggiStr(11, nometabpag)
        CmbComPort.Items.Clear()
        For i = 1 To 40
            CmbComPort.Items.Add(LeggiStr(15, nometabpag) & " : " & i.ToString)
        Next
        GroupBox485.Text = LeggiStr(12, nometabpag)
        Label1.Text = LeggiStr(13, nometabpag)
        Button1.Text = (LeggiStr(14, nometabpag))
        ' Items must be filled before the selections are set. Setting SelectedIndex fires the
        ' handlers below, which store the same values again and raise ModifyVar. portnum must be 1
        ' to 40, or the index is out of range.
        TipoSerialeSelez = tiposer
        PortaNumero = portnum
        ID_Periferica = IDperif
        CmbComPort.SelectedIndex() = PortaNumero - 1
        CmbPortType.SelectedIndex() = TipoSerialeSelez
        TxtIDPerif.Text = ID_Periferica.ToString
       

    End Sub
    Private Sub CmbComPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbComPort.SelectedIndexChanged
        ' The combo index is zero-based and port numbers start at 1, so index 2 gives port 3.
        PortaNumero = CmbComPort.SelectedIndex + 1
        RaiseEvent ModifyVar()
    End Sub

    Private Sub CmbPortType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPortType.SelectedIndexChanged
        ' Index 0 is RS232, which needs no device ID, so the RS485 group is hidden.
        If CmbPortType.SelectedIndex = 0 Then
            GroupBox485.Visible = False
        Else
            GroupBox485.Visible = True
        End If
        TipoSerialeSelez = CmbPortType.SelectedIndex
        RaiseEvent ModifyVar()
    End Sub

    Private Sub TxtIDPerif_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDPerif.Enter
        TxtIDPerif.SelectionStart = 0
        TxtIDPerif.SelectionLength = TxtIDPerif.TextLength
    End Sub

    ''' <summary>
    ''' Text that is not numeric, or cannot be converted, resets to 0. Values above the limit are
    ''' cut down to it. Writing Text back re-enters this handler once with a value that is now
    ''' valid.
    ''' </summary>
    Private Sub TxtIDPerif_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDPerif.TextChanged
        If IsNumeric(TxtIDPerif.Text) Then
            Try
                If CInt(TxtIDPerif.Text) <= IDPerif Then
                    ID_Periferica = CInt(TxtIDPerif.Text)
                Else
                    ID_Periferica = IDPerif
                    TxtIDPerif.Text = IDPerif
                End If
            Catch ex As Exception
                ID_Periferica = 0
                TxtIDPerif.Text = 0
            End Try

        Else
            TxtIDPerif.Text = 0
            ID_Periferica = 0

        End If
        RaiseEvent ModifyVar()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim f As New FrmListaPerif()
        Dim Obj As GarvoTor.TalmeLin.Rs485_232_ColdFire
        Try
            Obj = New GarvoTor.TalmeLin.Rs485_232_ColdFire()
        Catch ex As Exception
            ControllaErrori("ucscelta License Problem")
            Exit Sub
        End Try
        ' Only RS485 mode opens the device list; in RS232 mode the object is just created and then
        ' closed.
        If Me.TipoSerialeSelez = 1 Then
            If Obj.inicom(Obj.TipoSer.Type_485, Me.PortaNumero, 115200) Then
                f.inizializza(Obj)
                f.ShowDialog()
                ' A value of -1 means the user closed the list without choosing a device.
                If f.Selezionata <> -1 Then
                    Me.TxtIDPerif.Text = f.Selezionata
                End If
            Else
                MessageBox.Show(LeggiStr(50, nometabpag), "", MessageBoxButtons.OK)
            End If

        End If

        Obj.CloseCom()
        Obj.Dispose()
        Obj = Nothing
        f = Nothing
    End Sub
End Class
