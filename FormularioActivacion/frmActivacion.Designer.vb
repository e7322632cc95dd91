<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivacion
    Inherits System.Windows.Forms.Form

    'Descartar reemplazos de formulario reemplazando su método Dispose.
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivacion))
        Me.lblRepetirEmailOnline = New System.Windows.Forms.Label
        Me.lnkAccederTelefónica = New System.Windows.Forms.LinkLabel
        Me.txtOnlineEmail = New System.Windows.Forms.TextBox
        Me.txtOnlineApellidos = New System.Windows.Forms.TextBox
        Me.txtOnlineTelefono = New System.Windows.Forms.TextBox
        Me.btnActivar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.txtOnlineRepetirEmail = New System.Windows.Forms.TextBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.txtTelCodigo = New System.Windows.Forms.TextBox
        Me.lblIDCliente = New System.Windows.Forms.Label
        Me.txtOnlineNombre = New System.Windows.Forms.TextBox
        Me.lblTelVerificacion = New System.Windows.Forms.Label
        Me.gbxOnline = New System.Windows.Forms.GroupBox
        Me.lblEmailOnline = New System.Windows.Forms.Label
        Me.lblPaisOnline = New System.Windows.Forms.Label
        Me.txtOnlineCiudad = New System.Windows.Forms.TextBox
        Me.lblCiudadOnline = New System.Windows.Forms.Label
        Me.cbOnlinePais = New System.Windows.Forms.ComboBox
        Me.txtOnlineMovil = New System.Windows.Forms.TextBox
        Me.lblMovilOnline = New System.Windows.Forms.Label
        Me.lblObligatorios = New System.Windows.Forms.Label
        Me.lblCompaniaOnline = New System.Windows.Forms.Label
        Me.txtOnlineCompania = New System.Windows.Forms.TextBox
        Me.paisOL_lb = New System.Windows.Forms.Label
        Me.paisOL_tb = New System.Windows.Forms.TextBox
        Me.lblTelefonoOnline = New System.Windows.Forms.Label
        Me.lblApellidosOnline = New System.Windows.Forms.Label
        Me.lblNombreOnline = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gbxCodigo = New System.Windows.Forms.GroupBox
        Me.txtCodigo = New System.Windows.Forms.TextBox
        Me.gbxTelefónica = New System.Windows.Forms.GroupBox
        Me.txtTelVersion = New System.Windows.Forms.TextBox
        Me.txtTelDiskSerial = New System.Windows.Forms.TextBox
        Me.lblInformacion = New System.Windows.Forms.Label
        Me.lblEjecucionesPrueba = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbxOnline.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxCodigo.SuspendLayout()
        Me.gbxTelefónica.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRepetirEmailOnline
        '
        resources.ApplyResources(Me.lblRepetirEmailOnline, "lblRepetirEmailOnline")
        Me.lblRepetirEmailOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRepetirEmailOnline.Name = "lblRepetirEmailOnline"
        '
        'lnkAccederTelefónica
        '
        resources.ApplyResources(Me.lnkAccederTelefónica, "lnkAccederTelefónica")
        Me.lnkAccederTelefónica.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lnkAccederTelefónica.Name = "lnkAccederTelefónica"
        Me.lnkAccederTelefónica.TabStop = True
        '
        'txtOnlineEmail
        '
        resources.ApplyResources(Me.txtOnlineEmail, "txtOnlineEmail")
        Me.txtOnlineEmail.Name = "txtOnlineEmail"
        '
        'txtOnlineApellidos
        '
        resources.ApplyResources(Me.txtOnlineApellidos, "txtOnlineApellidos")
        Me.txtOnlineApellidos.Name = "txtOnlineApellidos"
        '
        'txtOnlineTelefono
        '
        resources.ApplyResources(Me.txtOnlineTelefono, "txtOnlineTelefono")
        Me.txtOnlineTelefono.Name = "txtOnlineTelefono"
        '
        'btnActivar
        '
        resources.ApplyResources(Me.btnActivar, "btnActivar")
        Me.btnActivar.Name = "btnActivar"
        Me.btnActivar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        resources.ApplyResources(Me.btnCancelar, "btnCancelar")
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Name = "btnCancelar"
        '
        'txtOnlineRepetirEmail
        '
        resources.ApplyResources(Me.txtOnlineRepetirEmail, "txtOnlineRepetirEmail")
        Me.txtOnlineRepetirEmail.Name = "txtOnlineRepetirEmail"
        '
        'lblVersion
        '
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Name = "lblVersion"
        '
        'txtTelCodigo
        '
        resources.ApplyResources(Me.txtTelCodigo, "txtTelCodigo")
        Me.txtTelCodigo.Name = "txtTelCodigo"
        '
        'lblIDCliente
        '
        resources.ApplyResources(Me.lblIDCliente, "lblIDCliente")
        Me.lblIDCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIDCliente.Name = "lblIDCliente"
        '
        'txtOnlineNombre
        '
        resources.ApplyResources(Me.txtOnlineNombre, "txtOnlineNombre")
        Me.txtOnlineNombre.Name = "txtOnlineNombre"
        '
        'lblTelVerificacion
        '
        resources.ApplyResources(Me.lblTelVerificacion, "lblTelVerificacion")
        Me.lblTelVerificacion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTelVerificacion.Name = "lblTelVerificacion"
        '
        'gbxOnline
        '
        resources.ApplyResources(Me.gbxOnline, "gbxOnline")
        Me.gbxOnline.Controls.Add(Me.lblRepetirEmailOnline)
        Me.gbxOnline.Controls.Add(Me.txtOnlineRepetirEmail)
        Me.gbxOnline.Controls.Add(Me.txtOnlineEmail)
        Me.gbxOnline.Controls.Add(Me.lblEmailOnline)
        Me.gbxOnline.Controls.Add(Me.lblPaisOnline)
        Me.gbxOnline.Controls.Add(Me.txtOnlineCiudad)
        Me.gbxOnline.Controls.Add(Me.lblCiudadOnline)
        Me.gbxOnline.Controls.Add(Me.cbOnlinePais)
        Me.gbxOnline.Controls.Add(Me.txtOnlineMovil)
        Me.gbxOnline.Controls.Add(Me.lblMovilOnline)
        Me.gbxOnline.Controls.Add(Me.lblObligatorios)
        Me.gbxOnline.Controls.Add(Me.lblCompaniaOnline)
        Me.gbxOnline.Controls.Add(Me.txtOnlineCompania)
        Me.gbxOnline.Controls.Add(Me.paisOL_lb)
        Me.gbxOnline.Controls.Add(Me.paisOL_tb)
        Me.gbxOnline.Controls.Add(Me.txtOnlineTelefono)
        Me.gbxOnline.Controls.Add(Me.txtOnlineApellidos)
        Me.gbxOnline.Controls.Add(Me.txtOnlineNombre)
        Me.gbxOnline.Controls.Add(Me.lblTelefonoOnline)
        Me.gbxOnline.Controls.Add(Me.lblApellidosOnline)
        Me.gbxOnline.Controls.Add(Me.lblNombreOnline)
        Me.gbxOnline.ForeColor = System.Drawing.Color.Blue
        Me.gbxOnline.Name = "gbxOnline"
        Me.gbxOnline.TabStop = False
        '
        'lblEmailOnline
        '
        resources.ApplyResources(Me.lblEmailOnline, "lblEmailOnline")
        Me.lblEmailOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailOnline.Name = "lblEmailOnline"
        '
        'lblPaisOnline
        '
        resources.ApplyResources(Me.lblPaisOnline, "lblPaisOnline")
        Me.lblPaisOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPaisOnline.Name = "lblPaisOnline"
        '
        'txtOnlineCiudad
        '
        resources.ApplyResources(Me.txtOnlineCiudad, "txtOnlineCiudad")
        Me.txtOnlineCiudad.Name = "txtOnlineCiudad"
        '
        'lblCiudadOnline
        '
        resources.ApplyResources(Me.lblCiudadOnline, "lblCiudadOnline")
        Me.lblCiudadOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCiudadOnline.Name = "lblCiudadOnline"
        '
        'cbOnlinePais
        '
        Me.cbOnlinePais.DisplayMember = "ghfgth"
        Me.cbOnlinePais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOnlinePais.FormattingEnabled = True
        resources.ApplyResources(Me.cbOnlinePais, "cbOnlinePais")
        Me.cbOnlinePais.Name = "cbOnlinePais"
        '
        'txtOnlineMovil
        '
        resources.ApplyResources(Me.txtOnlineMovil, "txtOnlineMovil")
        Me.txtOnlineMovil.Name = "txtOnlineMovil"
        '
        'lblMovilOnline
        '
        resources.ApplyResources(Me.lblMovilOnline, "lblMovilOnline")
        Me.lblMovilOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMovilOnline.Name = "lblMovilOnline"
        '
        'lblObligatorios
        '
        resources.ApplyResources(Me.lblObligatorios, "lblObligatorios")
        Me.lblObligatorios.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblObligatorios.Name = "lblObligatorios"
        '
        'lblCompaniaOnline
        '
        resources.ApplyResources(Me.lblCompaniaOnline, "lblCompaniaOnline")
        Me.lblCompaniaOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompaniaOnline.Name = "lblCompaniaOnline"
        '
        'txtOnlineCompania
        '
        resources.ApplyResources(Me.txtOnlineCompania, "txtOnlineCompania")
        Me.txtOnlineCompania.Name = "txtOnlineCompania"
        '
        'paisOL_lb
        '
        resources.ApplyResources(Me.paisOL_lb, "paisOL_lb")
        Me.paisOL_lb.Name = "paisOL_lb"
        '
        'paisOL_tb
        '
        resources.ApplyResources(Me.paisOL_tb, "paisOL_tb")
        Me.paisOL_tb.Name = "paisOL_tb"
        '
        'lblTelefonoOnline
        '
        resources.ApplyResources(Me.lblTelefonoOnline, "lblTelefonoOnline")
        Me.lblTelefonoOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTelefonoOnline.Name = "lblTelefonoOnline"
        '
        'lblApellidosOnline
        '
        resources.ApplyResources(Me.lblApellidosOnline, "lblApellidosOnline")
        Me.lblApellidosOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblApellidosOnline.Name = "lblApellidosOnline"
        '
        'lblNombreOnline
        '
        resources.ApplyResources(Me.lblNombreOnline, "lblNombreOnline")
        Me.lblNombreOnline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNombreOnline.Name = "lblNombreOnline"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'gbxCodigo
        '
        resources.ApplyResources(Me.gbxCodigo, "gbxCodigo")
        Me.gbxCodigo.Controls.Add(Me.PictureBox1)
        Me.gbxCodigo.Controls.Add(Me.txtCodigo)
        Me.gbxCodigo.ForeColor = System.Drawing.Color.Blue
        Me.gbxCodigo.Name = "gbxCodigo"
        Me.gbxCodigo.TabStop = False
        '
        'txtCodigo
        '
        resources.ApplyResources(Me.txtCodigo, "txtCodigo")
        Me.txtCodigo.Name = "txtCodigo"
        '
        'gbxTelefónica
        '
        resources.ApplyResources(Me.gbxTelefónica, "gbxTelefónica")
        Me.gbxTelefónica.Controls.Add(Me.Label1)
        Me.gbxTelefónica.Controls.Add(Me.txtTelVersion)
        Me.gbxTelefónica.Controls.Add(Me.txtTelDiskSerial)
        Me.gbxTelefónica.Controls.Add(Me.txtTelCodigo)
        Me.gbxTelefónica.Controls.Add(Me.lblVersion)
        Me.gbxTelefónica.Controls.Add(Me.lblIDCliente)
        Me.gbxTelefónica.Controls.Add(Me.lblTelVerificacion)
        Me.gbxTelefónica.ForeColor = System.Drawing.Color.Blue
        Me.gbxTelefónica.Name = "gbxTelefónica"
        Me.gbxTelefónica.TabStop = False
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
        'lblInformacion
        '
        resources.ApplyResources(Me.lblInformacion, "lblInformacion")
        Me.lblInformacion.ForeColor = System.Drawing.Color.Black
        Me.lblInformacion.Name = "lblInformacion"
        '
        'lblEjecucionesPrueba
        '
        resources.ApplyResources(Me.lblEjecucionesPrueba, "lblEjecucionesPrueba")
        Me.lblEjecucionesPrueba.ForeColor = System.Drawing.Color.Red
        Me.lblEjecucionesPrueba.Name = "lblEjecucionesPrueba"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'frmActivacion
        '
        Me.AcceptButton = Me.btnActivar
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.Controls.Add(Me.gbxOnline)
        Me.Controls.Add(Me.gbxTelefónica)
        Me.Controls.Add(Me.lblEjecucionesPrueba)
        Me.Controls.Add(Me.lnkAccederTelefónica)
        Me.Controls.Add(Me.btnActivar)
        Me.Controls.Add(Me.gbxCodigo)
        Me.Controls.Add(Me.lblInformacion)
        Me.Controls.Add(Me.btnCancelar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmActivacion"
        Me.ShowIcon = False
        Me.TopMost = True
        Me.gbxOnline.ResumeLayout(False)
        Me.gbxOnline.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxCodigo.ResumeLayout(False)
        Me.gbxCodigo.PerformLayout()
        Me.gbxTelefónica.ResumeLayout(False)
        Me.gbxTelefónica.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblRepetirEmailOnline As System.Windows.Forms.Label
    Friend WithEvents lnkAccederTelefónica As System.Windows.Forms.LinkLabel
    Friend WithEvents txtOnlineEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtOnlineApellidos As System.Windows.Forms.TextBox
    Friend WithEvents btnActivar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtOnlineRepetirEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtTelCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lblIDCliente As System.Windows.Forms.Label
    Friend WithEvents txtOnlineNombre As System.Windows.Forms.TextBox
    Friend WithEvents lblTelVerificacion As System.Windows.Forms.Label
    Friend WithEvents gbxOnline As System.Windows.Forms.GroupBox
    Friend WithEvents paisOL_lb As System.Windows.Forms.Label
    Friend WithEvents paisOL_tb As System.Windows.Forms.TextBox
    Friend WithEvents lblEmailOnline As System.Windows.Forms.Label
    Friend WithEvents lblTelefonoOnline As System.Windows.Forms.Label
    Friend WithEvents lblApellidosOnline As System.Windows.Forms.Label
    Friend WithEvents lblNombreOnline As System.Windows.Forms.Label
    Friend WithEvents gbxCodigo As System.Windows.Forms.GroupBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lblInformacion As System.Windows.Forms.Label
    Friend WithEvents lblEjecucionesPrueba As System.Windows.Forms.Label
    Friend WithEvents gbxTelefónica As System.Windows.Forms.GroupBox
    Friend WithEvents txtTelVersion As System.Windows.Forms.TextBox
    Friend WithEvents txtTelDiskSerial As System.Windows.Forms.TextBox
    Friend WithEvents txtOnlineCompania As System.Windows.Forms.TextBox
    Friend WithEvents lblCompaniaOnline As System.Windows.Forms.Label
    Friend WithEvents lblObligatorios As System.Windows.Forms.Label
    Friend WithEvents txtOnlineMovil As System.Windows.Forms.TextBox
    Friend WithEvents lblMovilOnline As System.Windows.Forms.Label
    Friend WithEvents cbOnlinePais As System.Windows.Forms.ComboBox
    Private WithEvents txtOnlineTelefono As System.Windows.Forms.TextBox
    Friend WithEvents lblPaisOnline As System.Windows.Forms.Label
    Private WithEvents txtOnlineCiudad As System.Windows.Forms.TextBox
    Friend WithEvents lblCiudadOnline As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
