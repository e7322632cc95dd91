''' <summary>
''' Diálogo del paso de espera de un script: los segundos que se espera antes del paso siguiente.
''' Tiempo devuelve el valor elegido cuando se cierra con Aceptar.
''' </summary>
Public Class frmWait
    Inherits Form

    Private WithEvents nudTiempo As NumericUpDown
    Private WithEvents btnOK As Button
    Private WithEvents btnCancel As Button

    Public Sub New(ByVal tiempo As Double)
        Dim lblTiempo As New Label With {.Text = "Wait (seconds):", .AutoSize = True, .Location = New Point(12, 16)}
        nudTiempo = New NumericUpDown With {.DecimalPlaces = 1, .Increment = 0.1D, .Maximum = 3600, .Location = New Point(120, 12), .Width = 80}
        nudTiempo.Value = Math.Min(nudTiempo.Maximum, Math.Max(0, CDec(tiempo)))
        btnOK = New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(44, 50)}
        btnCancel = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(125, 50)}
        Controls.AddRange(New Control() {lblTiempo, nudTiempo, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(220, 85)
        Text = "Wait"
    End Sub

    Public ReadOnly Property Tiempo As Double
        Get
            Return CDbl(nudTiempo.Value)
        End Get
    End Property

End Class
