' Draws a two-state check box by hand, toggled by a mouse click or the space key. Drawing happens
' in disegna, which paints through CreateGraphics and is called from OnPaint, from OnResize and
' from the CheckState setter. The setter redraws, while the click and key handlers also raise
' CheckedChanged after the new state is stored. Each drawing fills the background, draws a red
' 10-pixel square near the centre with a black tick when checked, and adds a dashed border one
' pixel in.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class RenrilioBoolBox
    Inherits Control

    Public Event CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Private m_CheckState As CheckState
    Private m_CheckAlign As ContentAlignment

    'metodo condiviso per disegnare... disegna...
    Private Sub disegna()
        ' While hidden nothing is drawn, so a state set then only appears at the next paint.
        If Not Visible Then Return

        Dim PositionRect As Rectangle
        PositionRect = New Rectangle(0, 0, Width, Height)
        ' Below 10 pixels in either dimension even the background is skipped, because the square
        ' needs 10 pixels.
        If PositionRect.Width < 10 Then Return
        If PositionRect.Height < 10 Then Return
        Dim s As StringFormat
        Dim bck As SolidBrush
        bck = New SolidBrush(BackColor)
        Dim g As Graphics = Nothing
        Try
            g = CreateGraphics()
            g.FillRectangle(bck, PositionRect)
            ' Shifting the top down 2 and shrinking the height by 2 moves the vertical centre down
            ' 1 pixel, for example from 10 to 11 when Height is 20.
            PositionRect.Offset(0, 2)
            PositionRect.Height -= 2
            s = New StringFormat
            s.Alignment = StringAlignment.Center

            Dim p As Pen = New Pen(Color.Red, 1)
            Dim point(4) As Point
            Dim xres(2) As Point

            Dim q As Pen = New Pen(Color.Black, 2)

            ' The division gives a Double that is rounded on assignment to Integer. At 20 by 20
            ' the corners are (5,6), (5,16), (15,16) and (15,6), and the fifth point closes the
            ' square.
            point(0).X = (PositionRect.X + PositionRect.Width / 2) - 5
            point(0).Y = (PositionRect.Top + PositionRect.Height / 2) - 5

            point(1).X = point(0).X
            point(1).Y = (PositionRect.Top + PositionRect.Height / 2) + 5

            point(2).X = (PositionRect.X + PositionRect.Width / 2) + 5
            point(2).Y = point(1).Y

            point(3).X = point(2).X
            point(3).Y = point(0).Y

            point(4).X = point(0).X
            point(4).Y = point(0).Y

            g.DrawLines(p, point)
            If CheckState = CheckState.Checked Then
                ' With the 20 by 20 square, the tick runs through (7,11), (9,15) and (13,9).
                xres(0).X = point(0).X + 2
                xres(0).Y = point(0).Y + 5
                xres(1).X = point(2).X - 6
                xres(1).Y = point(2).Y - 1
                xres(2).X = point(3).X - 2
                xres(2).Y = point(4).Y + 3
                q.StartCap = System.Drawing.Drawing2D.LineCap.Square
                q.EndCap = q.StartCap
                g.DrawLines(q, xres)
            End If

            Dim F As Pen = New Pen(Color.Black, 1)
            F.DashStyle = DashStyle.Dash
            Dim grect = New Rectangle(1, 1, Bounds.Width - 2, Bounds.Height - 2)
            g.DrawRectangle(F, grect)
            F.Dispose()
            q.Dispose()
            p.Dispose()
            s.Dispose()
        Catch
        End Try
        ' The border is drawn again here so it still appears if the first block failed before
        ' reaching it.
        Try
            Dim F As Pen = New Pen(Color.Black, 1)
            F.DashStyle = DashStyle.Dash
            Dim grect = New Rectangle(1, 1, Bounds.Width - 2, Bounds.Height - 2)
            If g Is Nothing Then g = CreateGraphics()
            g.DrawRectangle(F, grect)
            F.Dispose()
        Catch
        End Try
        ' The brush is created outside both Try blocks, so it and any Graphics are disposed on
        ' every path.
        If g IsNot Nothing Then g.Dispose()
        bck.Dispose()
    End Sub
    Public Sub New()
        'necessario impostare che il parent sia NOTHING altrimenti va in loop...
        Parent = Nothing
        m_CheckState = CheckState.Unchecked
        m_CheckAlign = ContentAlignment.MiddleCenter
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        disegna()
    End Sub

    Property CheckAlign() As ContentAlignment
        Get
            CheckAlign = m_CheckAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            m_CheckAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the state only redraws, and CheckedChanged is raised solely by the click and space
    ''' handlers.
    ''' </summary>
    Property CheckState() As CheckState
        Get
            CheckState = m_CheckState
        End Get
        Set(ByVal Value As CheckState)
            m_CheckState = Value
            disegna()
        End Set
    End Property

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        disegna()
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' Any state other than Unchecked, Indeterminate included, becomes Unchecked.
        If CheckState = Windows.Forms.CheckState.Unchecked Then
            CheckState = Windows.Forms.CheckState.Checked
        Else
            CheckState = Windows.Forms.CheckState.Unchecked
        End If
        ' The event args are Nothing. The event fires before the base Click, so Click handlers
        ' already see the new state.
        RaiseEvent CheckedChanged(Me, Nothing)
        MyBase.OnClick(e)
    End Sub

    ''' <summary>
    ''' The base method is not called, so KeyDown subscribers receive nothing; OnKeyUp does the
    ''' same.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        e.Handled = False
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Keys.Space equals 32, the character code of a space, so only the space character
        ' toggles.
        Select Case Asc(e.KeyChar.ToString())
            Case Keys.Space
                If CheckState = Windows.Forms.CheckState.Unchecked Then
                    CheckState = Windows.Forms.CheckState.Checked
                Else
                    CheckState = Windows.Forms.CheckState.Unchecked
                End If
                ' Unlike a click, a key toggle raises CheckedChanged only while the control is
                ' visible.
                If Me.Visible Then
                    RaiseEvent CheckedChanged(Me, Nothing)
                End If
                e.Handled = True
        End Select
        ' This assignment leaves Handled False for every key, and the base OnKeyPress is never
        ' called.
        e.Handled = False
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        e.Handled = False
    End Sub

    ''' <summary>
    ''' Without the base call, GotFocus and LostFocus subscribers are not notified.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        'nothing to do
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        'nothing to do
    End Sub
End Class
