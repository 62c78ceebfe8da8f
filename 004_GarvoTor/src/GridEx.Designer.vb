Partial Class GridEx
    Inherits DataGrid

    'GridEx overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Name = "RenrilioGrid"
        Me.Size = New System.Drawing.Size(512, 150)

        Me.AlternatingBackColor = System.Drawing.Color.AliceBlue()
        Me.GridLineColor = System.Drawing.Color.Gray()
        Me.ForeColor = System.Drawing.Color.Black()
        Me.BackColor = System.Drawing.Color.Aquamarine()
        Me.AlternatingBackColor = System.Drawing.Color.LightYellow()
        Me.AllowSorting = False
        Me.CaptionForeColor = System.Drawing.Color.Azure()
    End Sub

End Class
