<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosLicencia
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosLicencia))
        Me.gbxCodigo = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lblBuild = New System.Windows.Forms.Label()
        Me.txtTelVersion = New System.Windows.Forms.TextBox()
        Me.txtTelDiskSerial = New System.Windows.Forms.TextBox()
        Me.txtTelNombre = New System.Windows.Forms.TextBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblIDCliente = New System.Windows.Forms.Label()
        Me.lblTelVerificacion = New System.Windows.Forms.Label()
        Me.Aceptar = New System.Windows.Forms.Button()
        Me.lblNombreOnline = New System.Windows.Forms.Label()
        Me.lblApellidosOnline = New System.Windows.Forms.Label()
        Me.lblCompañiaOnline = New System.Windows.Forms.Label()
        Me.lblEmailOnline = New System.Windows.Forms.Label()
        Me.txtOnlineNombre = New System.Windows.Forms.TextBox()
        Me.txtOnlineApellidos = New System.Windows.Forms.TextBox()
        Me.txtOnlineCompañia = New System.Windows.Forms.TextBox()
        Me.txtOnlineEmail = New System.Windows.Forms.TextBox()
        Me.paisOL_tb = New System.Windows.Forms.TextBox()
        Me.paisOL_lb = New System.Windows.Forms.Label()
        Me.gbxOnline = New System.Windows.Forms.GroupBox()
        Me.checkBoxAdministracionOnline = New System.Windows.Forms.CheckBox()
        Me.gbxTelefónica = New System.Windows.Forms.GroupBox()
        Me.checkBoxAdministracion = New System.Windows.Forms.CheckBox()
        Me.cambioClave = New System.Windows.Forms.Button()
        Me.lblNotaGenerico = New System.Windows.Forms.Label()
        Me.gbxCodigo.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxOnline.SuspendLayout()
        Me.gbxTelefónica.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxCodigo
        '
        Me.gbxCodigo.Controls.Add(Me.PictureBox1)
        Me.gbxCodigo.Controls.Add(Me.txtCodigo)
        Me.gbxCodigo.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbxCodigo, "gbxCodigo")
        Me.gbxCodigo.Name = "gbxCodigo"
        Me.gbxCodigo.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'txtCodigo
        '
        resources.ApplyResources(Me.txtCodigo, "txtCodigo")
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.ReadOnly = True
        '
        'lblBuild
        '
        resources.ApplyResources(Me.lblBuild, "lblBuild")
        Me.lblBuild.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBuild.Name = "lblBuild"
        '
        'txtTelVersion
        '
        resources.ApplyResources(Me.txtTelVersion, "txtTelVersion")
        Me.txtTelVersion.Name = "txtTelVersion"
        Me.txtTelVersion.ReadOnly = True
        Me.txtTelVersion.TabStop = False
        '
        'txtTelDiskSerial
        '
        resources.ApplyResources(Me.txtTelDiskSerial, "txtTelDiskSerial")
        Me.txtTelDiskSerial.Name = "txtTelDiskSerial"
        Me.txtTelDiskSerial.ReadOnly = True
        Me.txtTelDiskSerial.TabStop = False
        '
        'txtTelNombre
        '
        resources.ApplyResources(Me.txtTelNombre, "txtTelNombre")
        Me.txtTelNombre.Name = "txtTelNombre"
        Me.txtTelNombre.ReadOnly = True
        '
        'lblVersion
        '
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Name = "lblVersion"
        '
        'lblIDCliente
        '
        resources.ApplyResources(Me.lblIDCliente, "lblIDCliente")
        Me.lblIDCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIDCliente.Name = "lblIDCliente"
        '
        'lblTelVerificacion
        '
        resources.ApplyResources(Me.lblTelVerificacion, "lblTelVerificacion")
        Me.lblTelVerificacion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTelVerificacion.Name = "lblTelVerificacion"
        '
        'Aceptar
        '
        resources.ApplyResources(Me.Aceptar, "Aceptar")
        Me.Aceptar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Aceptar.Name = "Aceptar"
        Me.Aceptar.UseVisualStyleBackColor = True
        '
        'lblNombreOnline
        '
        resources.ApplyResources(Me.lblNombreOnline, "lblNombreOnline")
        Me.lblNombreOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNombreOnline.Name = "lblNombreOnline"
        '
        'lblApellidosOnline
        '
        resources.ApplyResources(Me.lblApellidosOnline, "lblApellidosOnline")
        Me.lblApellidosOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblApellidosOnline.Name = "lblApellidosOnline"
        '
        'lblCompañiaOnline
        '
        resources.ApplyResources(Me.lblCompañiaOnline, "lblCompañiaOnline")
        Me.lblCompañiaOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompañiaOnline.Name = "lblCompañiaOnline"
        '
        'lblEmailOnline
        '
        resources.ApplyResources(Me.lblEmailOnline, "lblEmailOnline")
        Me.lblEmailOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailOnline.Name = "lblEmailOnline"
        '
        'txtOnlineNombre
        '
        resources.ApplyResources(Me.txtOnlineNombre, "txtOnlineNombre")
        Me.txtOnlineNombre.Name = "txtOnlineNombre"
        Me.txtOnlineNombre.ReadOnly = True
        '
        'txtOnlineApellidos
        '
        resources.ApplyResources(Me.txtOnlineApellidos, "txtOnlineApellidos")
        Me.txtOnlineApellidos.Name = "txtOnlineApellidos"
        Me.txtOnlineApellidos.ReadOnly = True
        '
        'txtOnlineCompañia
        '
        resources.ApplyResources(Me.txtOnlineCompañia, "txtOnlineCompañia")
        Me.txtOnlineCompañia.Name = "txtOnlineCompañia"
        Me.txtOnlineCompañia.ReadOnly = True
        '
        'txtOnlineEmail
        '
        resources.ApplyResources(Me.txtOnlineEmail, "txtOnlineEmail")
        Me.txtOnlineEmail.Name = "txtOnlineEmail"
        Me.txtOnlineEmail.ReadOnly = True
        '
        'paisOL_tb
        '
        resources.ApplyResources(Me.paisOL_tb, "paisOL_tb")
        Me.paisOL_tb.Name = "paisOL_tb"
        '
        'paisOL_lb
        '
        resources.ApplyResources(Me.paisOL_lb, "paisOL_lb")
        Me.paisOL_lb.Name = "paisOL_lb"
        '
        'gbxOnline
        '
        Me.gbxOnline.Controls.Add(Me.paisOL_lb)
        Me.gbxOnline.Controls.Add(Me.paisOL_tb)
        Me.gbxOnline.Controls.Add(Me.txtOnlineEmail)
        Me.gbxOnline.Controls.Add(Me.txtOnlineCompañia)
        Me.gbxOnline.Controls.Add(Me.txtOnlineApellidos)
        Me.gbxOnline.Controls.Add(Me.txtOnlineNombre)
        Me.gbxOnline.Controls.Add(Me.lblEmailOnline)
        Me.gbxOnline.Controls.Add(Me.lblCompañiaOnline)
        Me.gbxOnline.Controls.Add(Me.lblNombreOnline)
        Me.gbxOnline.Controls.Add(Me.lblApellidosOnline)
        Me.gbxOnline.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbxOnline, "gbxOnline")
        Me.gbxOnline.Name = "gbxOnline"
        Me.gbxOnline.TabStop = False
        '
        'checkBoxAdministracionOnline
        '
        Me.checkBoxAdministracionOnline.AutoCheck = False
        Me.checkBoxAdministracionOnline.Checked = True
        Me.checkBoxAdministracionOnline.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxAdministracionOnline.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.checkBoxAdministracionOnline, "checkBoxAdministracionOnline")
        Me.checkBoxAdministracionOnline.Name = "checkBoxAdministracionOnline"
        Me.checkBoxAdministracionOnline.UseVisualStyleBackColor = True
        '
        'gbxTelefónica
        '
        Me.gbxTelefónica.Controls.Add(Me.checkBoxAdministracion)
        Me.gbxTelefónica.Controls.Add(Me.lblBuild)
        Me.gbxTelefónica.Controls.Add(Me.txtTelVersion)
        Me.gbxTelefónica.Controls.Add(Me.txtTelDiskSerial)
        Me.gbxTelefónica.Controls.Add(Me.txtTelNombre)
        Me.gbxTelefónica.Controls.Add(Me.lblVersion)
        Me.gbxTelefónica.Controls.Add(Me.lblIDCliente)
        Me.gbxTelefónica.Controls.Add(Me.lblTelVerificacion)
        Me.gbxTelefónica.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbxTelefónica, "gbxTelefónica")
        Me.gbxTelefónica.Name = "gbxTelefónica"
        Me.gbxTelefónica.TabStop = False
        '
        'checkBoxAdministracion
        '
        Me.checkBoxAdministracion.AutoCheck = False
        Me.checkBoxAdministracion.Checked = True
        Me.checkBoxAdministracion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxAdministracion.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.checkBoxAdministracion, "checkBoxAdministracion")
        Me.checkBoxAdministracion.Name = "checkBoxAdministracion"
        Me.checkBoxAdministracion.UseVisualStyleBackColor = True
        '
        'cambioClave
        '
        resources.ApplyResources(Me.cambioClave, "cambioClave")
        Me.cambioClave.Name = "cambioClave"
        Me.cambioClave.UseVisualStyleBackColor = True
        '
        'lblNotaGenerico
        '
        resources.ApplyResources(Me.lblNotaGenerico, "lblNotaGenerico")
        Me.lblNotaGenerico.Name = "lblNotaGenerico"
        '
        'frmDatosLicencia
        '
        Me.AcceptButton = Me.Aceptar
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Aceptar
        Me.Controls.Add(Me.lblNotaGenerico)
        Me.Controls.Add(Me.gbxOnline)
        Me.Controls.Add(Me.cambioClave)
        Me.Controls.Add(Me.Aceptar)
        Me.Controls.Add(Me.gbxCodigo)
        Me.Controls.Add(Me.gbxTelefónica)
        Me.Controls.Add(Me.checkBoxAdministracionOnline)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatosLicencia"
        Me.ShowIcon = False
        Me.gbxCodigo.ResumeLayout(False)
        Me.gbxCodigo.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxOnline.ResumeLayout(False)
        Me.gbxOnline.PerformLayout()
        Me.gbxTelefónica.ResumeLayout(False)
        Me.gbxTelefónica.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxCodigo As System.Windows.Forms.GroupBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lblBuild As System.Windows.Forms.Label
    Friend WithEvents txtTelVersion As System.Windows.Forms.TextBox
    Friend WithEvents txtTelDiskSerial As System.Windows.Forms.TextBox
    Friend WithEvents txtTelNombre As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblIDCliente As System.Windows.Forms.Label
    Friend WithEvents lblTelVerificacion As System.Windows.Forms.Label
    Friend WithEvents Aceptar As System.Windows.Forms.Button
    Friend WithEvents lblNombreOnline As System.Windows.Forms.Label
    Friend WithEvents lblApellidosOnline As System.Windows.Forms.Label
    Friend WithEvents lblCompañiaOnline As System.Windows.Forms.Label
    Friend WithEvents lblEmailOnline As System.Windows.Forms.Label
    Friend WithEvents txtOnlineNombre As System.Windows.Forms.TextBox
    Friend WithEvents txtOnlineApellidos As System.Windows.Forms.TextBox
    Friend WithEvents txtOnlineCompañia As System.Windows.Forms.TextBox
    Friend WithEvents txtOnlineEmail As System.Windows.Forms.TextBox
    Friend WithEvents paisOL_tb As System.Windows.Forms.TextBox
    Friend WithEvents paisOL_lb As System.Windows.Forms.Label
    Friend WithEvents gbxOnline As System.Windows.Forms.GroupBox
    Friend WithEvents gbxTelefónica As System.Windows.Forms.GroupBox
    Friend WithEvents checkBoxAdministracion As System.Windows.Forms.CheckBox
    Friend WithEvents checkBoxAdministracionOnline As System.Windows.Forms.CheckBox
    Friend WithEvents cambioClave As System.Windows.Forms.Button
    Friend WithEvents lblNotaGenerico As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
