<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmElegirTecla
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmElegirTecla))
        Me.lblActual = New System.Windows.Forms.Label
        Me.txtActual = New System.Windows.Forms.TextBox
        Me.lblNueva = New System.Windows.Forms.Label
        Me.txtNueva = New System.Windows.Forms.TextBox
        Me.lblAviso = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblActual
        '
        resources.ApplyResources(Me.lblActual, "lblActual")
        Me.lblActual.Name = "lblActual"
        '
        'txtActual
        '
        resources.ApplyResources(Me.txtActual, "txtActual")
        Me.txtActual.Name = "txtActual"
        Me.txtActual.ReadOnly = True
        Me.txtActual.TabStop = False
        '
        'lblNueva
        '
        resources.ApplyResources(Me.lblNueva, "lblNueva")
        Me.lblNueva.Name = "lblNueva"
        '
        'txtNueva
        '
        resources.ApplyResources(Me.txtNueva, "txtNueva")
        Me.txtNueva.Name = "txtNueva"
        Me.txtNueva.ReadOnly = True
        Me.txtNueva.BackColor = System.Drawing.SystemColors.Window
        '
        'lblAviso
        '
        resources.ApplyResources(Me.lblAviso, "lblAviso")
        Me.lblAviso.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAviso.Name = "lblAviso"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmElegirTecla
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblActual)
        Me.Controls.Add(Me.txtActual)
        Me.Controls.Add(Me.lblNueva)
        Me.Controls.Add(Me.txtNueva)
        Me.Controls.Add(Me.lblAviso)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmElegirTecla"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblActual As System.Windows.Forms.Label
    Friend WithEvents txtActual As System.Windows.Forms.TextBox
    Friend WithEvents lblNueva As System.Windows.Forms.Label
    Friend WithEvents txtNueva As System.Windows.Forms.TextBox
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
