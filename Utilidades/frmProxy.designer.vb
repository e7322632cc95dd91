<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProxy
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProxy))
        Me.lblOption = New System.Windows.Forms.Label
        Me.lblHost = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblPort = New System.Windows.Forms.Label
        Me.cboProxyOption = New System.Windows.Forms.ComboBox
        Me.txtHost = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkDefaultAuth = New System.Windows.Forms.CheckBox
        Me.gbProxy = New System.Windows.Forms.GroupBox
        Me.lblNota = New System.Windows.Forms.Label
        Me.gbProxy.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOption
        '
        Me.lblOption.AccessibleDescription = Nothing
        Me.lblOption.AccessibleName = Nothing
        resources.ApplyResources(Me.lblOption, "lblOption")
        Me.lblOption.Font = Nothing
        Me.lblOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOption.Name = "lblOption"
        '
        'lblHost
        '
        Me.lblHost.AccessibleDescription = Nothing
        Me.lblHost.AccessibleName = Nothing
        resources.ApplyResources(Me.lblHost, "lblHost")
        Me.lblHost.Font = Nothing
        Me.lblHost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHost.Name = "lblHost"
        '
        'lblUser
        '
        Me.lblUser.AccessibleDescription = Nothing
        Me.lblUser.AccessibleName = Nothing
        resources.ApplyResources(Me.lblUser, "lblUser")
        Me.lblUser.Font = Nothing
        Me.lblUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUser.Name = "lblUser"
        '
        'lblPassword
        '
        Me.lblPassword.AccessibleDescription = Nothing
        Me.lblPassword.AccessibleName = Nothing
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.Font = Nothing
        Me.lblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPassword.Name = "lblPassword"
        '
        'lblPort
        '
        Me.lblPort.AccessibleDescription = Nothing
        Me.lblPort.AccessibleName = Nothing
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.Font = Nothing
        Me.lblPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPort.Name = "lblPort"
        '
        'cboProxyOption
        '
        Me.cboProxyOption.AccessibleDescription = Nothing
        Me.cboProxyOption.AccessibleName = Nothing
        resources.ApplyResources(Me.cboProxyOption, "cboProxyOption")
        Me.cboProxyOption.BackgroundImage = Nothing
        Me.cboProxyOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProxyOption.Font = Nothing
        Me.cboProxyOption.FormattingEnabled = True
        Me.cboProxyOption.Items.AddRange(New Object() {resources.GetString("cboProxyOption.Items"), resources.GetString("cboProxyOption.Items1")})
        Me.cboProxyOption.Name = "cboProxyOption"
        '
        'txtHost
        '
        Me.txtHost.AccessibleDescription = Nothing
        Me.txtHost.AccessibleName = Nothing
        resources.ApplyResources(Me.txtHost, "txtHost")
        Me.txtHost.BackgroundImage = Nothing
        Me.txtHost.Font = Nothing
        Me.txtHost.Name = "txtHost"
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescription = Nothing
        Me.txtUserName.AccessibleName = Nothing
        resources.ApplyResources(Me.txtUserName, "txtUserName")
        Me.txtUserName.BackgroundImage = Nothing
        Me.txtUserName.Font = Nothing
        Me.txtUserName.Name = "txtUserName"
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = Nothing
        Me.txtPassword.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.BackgroundImage = Nothing
        Me.txtPassword.Font = Nothing
        Me.txtPassword.Name = "txtPassword"
        '
        'txtPort
        '
        Me.txtPort.AccessibleDescription = Nothing
        Me.txtPort.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPort, "txtPort")
        Me.txtPort.BackgroundImage = Nothing
        Me.txtPort.Font = Nothing
        Me.txtPort.Name = "txtPort"
        '
        'btnOK
        '
        Me.btnOK.AccessibleDescription = Nothing
        Me.btnOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackgroundImage = Nothing
        Me.btnOK.Font = Nothing
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = Nothing
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkDefaultAuth
        '
        Me.chkDefaultAuth.AccessibleDescription = Nothing
        Me.chkDefaultAuth.AccessibleName = Nothing
        resources.ApplyResources(Me.chkDefaultAuth, "chkDefaultAuth")
        Me.chkDefaultAuth.BackgroundImage = Nothing
        Me.chkDefaultAuth.Font = Nothing
        Me.chkDefaultAuth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDefaultAuth.Name = "chkDefaultAuth"
        Me.chkDefaultAuth.UseVisualStyleBackColor = True
        '
        'gbProxy
        '
        Me.gbProxy.AccessibleDescription = Nothing
        Me.gbProxy.AccessibleName = Nothing
        resources.ApplyResources(Me.gbProxy, "gbProxy")
        Me.gbProxy.BackgroundImage = Nothing
        Me.gbProxy.Controls.Add(Me.lblOption)
        Me.gbProxy.Controls.Add(Me.lblHost)
        Me.gbProxy.Controls.Add(Me.lblUser)
        Me.gbProxy.Controls.Add(Me.lblPassword)
        Me.gbProxy.Controls.Add(Me.chkDefaultAuth)
        Me.gbProxy.Controls.Add(Me.lblPort)
        Me.gbProxy.Controls.Add(Me.cboProxyOption)
        Me.gbProxy.Controls.Add(Me.txtHost)
        Me.gbProxy.Controls.Add(Me.txtPort)
        Me.gbProxy.Controls.Add(Me.txtUserName)
        Me.gbProxy.Controls.Add(Me.txtPassword)
        Me.gbProxy.Font = Nothing
        Me.gbProxy.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.gbProxy.Name = "gbProxy"
        Me.gbProxy.TabStop = False
        '
        'lblNota
        '
        Me.lblNota.AccessibleDescription = Nothing
        Me.lblNota.AccessibleName = Nothing
        resources.ApplyResources(Me.lblNota, "lblNota")
        Me.lblNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNota.Name = "lblNota"
        '
        'frmProxy
        '
        Me.AcceptButton = Me.btnOK
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblNota)
        Me.Controls.Add(Me.gbProxy)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxy"
        Me.ShowIcon = False
        Me.gbProxy.ResumeLayout(False)
        Me.gbProxy.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOption As System.Windows.Forms.Label
    Friend WithEvents lblHost As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents cboProxyOption As System.Windows.Forms.ComboBox
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkDefaultAuth As System.Windows.Forms.CheckBox
    Friend WithEvents gbProxy As System.Windows.Forms.GroupBox
    Friend WithEvents lblNota As System.Windows.Forms.Label
End Class
