''' <summary>
''' Counts down from a start value using a System.Timers.Timer with AutoReset and a 1 ms interval.
''' SetTimer loads the count and starts the timer. Each Elapsed event subtracts one until zero, then
''' stops the timer. The count falls once per event, not once per real millisecond. Shared Partenza
''' access uses blocco.
''' </summary>
Public Class ClsTemporizz
    Private WithEvents tic As New System.Timers.Timer
    Private Partenza As Long = 0
    Private attesams As Long
    Private ReadOnly blocco As New Object

    Public Sub New()
        Me.tic.AutoReset = True
        Me.tic.Enabled = False
    End Sub

    Public Sub SetTimer(ByVal numms As Long)
        Me.tic.Interval = 1.0
        SyncLock Me.blocco
            Me.attesams = numms
            Me.Partenza = numms
            Me.tic.Enabled = True
        End SyncLock
    End Sub
    Public Function GetCurrentValue() As Long
        SyncLock Me.blocco
            Return Me.Partenza
        End SyncLock
    End Function

    Private Sub tic_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tic.Elapsed
        SyncLock Me.blocco
            If Me.Partenza <> 0 Then
                Me.Partenza -= 1
            Else
                tic.Enabled = False
            End If
        End SyncLock
    End Sub
End Class
