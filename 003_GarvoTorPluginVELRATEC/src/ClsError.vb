''' <summary>
''' Keeps a bounded list of error records as six parallel Collections, storing each error's fields
''' in every collection under the same key, the current ContErr, so items with equal keys describe
''' the same error. NumMaxError is 0 after New and only Clearall sets it to 50, so AddError records
''' nothing until Clearall has run or a caller sets the limit.
''' </summary>
Public Class ClsError
    Public DescrErrore As Collection
    Public PageToOpen As Collection
    Public PosizFinestra As Collection
    Public PosizControllo As Collection
    Public PosizIndice As Collection
    Public ErrororType As Collection
    Public NumMaxError As Long
    Private ContErr As Long
    Sub New()
        Try
            DescrErrore = New Collection
            PageToOpen = New Collection
            PosizFinestra = New Collection
            PosizControllo = New Collection
            PosizIndice = New Collection
            ErrororType = New Collection
        Catch
            ControllaErrori("Class_New of Class ClsError")
        End Try
    End Sub

    Public Sub Clearall()

        Try
            NumMaxError = 50
            ' Collection positions start at 1, so removing item 1 until Count reaches 0 empties
            ' it; ContErr is reset along with the collections so keys can start again from 0.
            While DescrErrore.Count
                DescrErrore.Remove(1)
            End While
            While PageToOpen.Count
                PageToOpen.Remove(1)
            End While
            While ErrororType.Count
                ErrororType.Remove(1)
            End While
            While PosizFinestra.Count
                PosizFinestra.Remove(1)
            End While
            While PosizControllo.Count
                PosizControllo.Remove(1)
            End While
            While PosizIndice.Count
                PosizIndice.Remove(1)
            End While
            ContErr = 0

        Catch
            ControllaErrori("Sub Clearall of Class ClsError")

        End Try
    End Sub

    Public Sub AddError(ByVal descr As String, ByVal Page As Long, ByVal ErrorType As Long, Optional ByVal lclPosizFinestra As Object = 0, Optional ByVal lclPosizControllo As Object = 0, Optional ByVal lclPosizIndice As Object = 0)

        Try
            ' Once NumMaxError errors are stored, further calls are dropped without any notice.
            If ContErr < NumMaxError Then
                ' The Long key is used as a string key such as "0"; a repeated key would raise,
                ' and the Catch below would log it through ControllaErrori.
                DescrErrore.Add(descr, ContErr)
                PageToOpen.Add(Page, ContErr)
                ErrororType.Add(ErrorType, ContErr)
                PosizFinestra.Add(lclPosizFinestra, ContErr)
                PosizControllo.Add(lclPosizControllo, ContErr)
                PosizIndice.Add(lclPosizIndice, ContErr)
                ContErr = ContErr + 1
            End If
        Catch
            ControllaErrori("Sub AddError of Class ClsError")
        End Try
    End Sub


End Class
