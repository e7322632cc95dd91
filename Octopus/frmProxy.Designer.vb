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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNota = New System.Windows.Forms.Label
        Me.gbProxy.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOption
        '
        resources.ApplyResources(Me.lblOption, "lblOption")
        Me.lblOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOption.Name = "lblOption"
        '
        'lblHost
        '
        resources.ApplyResources(Me.lblHost, "lblHost")
        Me.lblHost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHost.Name = "lblHost"
        '
        'lblUser
        '
        resources.ApplyResources(Me.lblUser, "lblUser")
        Me.lblUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUser.Name = "lblUser"
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPassword.Name = "lblPassword"
        '
        'lblPort
        '
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPort.Name = "lblPort"
        '
        'cboProxyOption
        '
        Me.cboProxyOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProxyOption.FormattingEnabled = True
        Me.cboProxyOption.Items.AddRange(New Object() {resources.GetString("cboProxyOption.Items"), resources.GetString("cboProxyOption.Items1")})
        resources.ApplyResources(Me.cboProxyOption, "cboProxyOption")
        Me.cboProxyOption.Name = "cboProxyOption"
        '
        'txtHost
        '
        resources.ApplyResources(Me.txtHost, "txtHost")
        Me.txtHost.Name = "txtHost"
        '
        'txtUserName
        '
        resources.ApplyResources(Me.txtUserName, "txtUserName")
        Me.txtUserName.Name = "txtUserName"
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        '
        'txtPort
        '
        resources.ApplyResources(Me.txtPort, "txtPort")
        Me.txtPort.Name = "txtPort"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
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
        'chkDefaultAuth
        '
        resources.ApplyResources(Me.chkDefaultAuth, "chkDefaultAuth")
        Me.chkDefaultAuth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDefaultAuth.Name = "chkDefaultAuth"
        Me.chkDefaultAuth.UseVisualStyleBackColor = True
        '
        'gbProxy
        '
        Me.gbProxy.Controls.Add(Me.Label1)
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
        Me.gbProxy.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbProxy, "gbProxy")
        Me.gbProxy.Name = "gbProxy"
        Me.gbProxy.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblNota
        '
        resources.ApplyResources(Me.lblNota, "lblNota")
        Me.lblNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNota.Name = "lblNota"
        '
        'frmProxy
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblNota)
        Me.Controls.Add(Me.gbProxy)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxy"
        Me.ShowIcon = False
        Me.gbProxy.ResumeLayout(False)
        Me.gbProxy.PerformLayout()
        Me.ResumeLayout(False)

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
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
