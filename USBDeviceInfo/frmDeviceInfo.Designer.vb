<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeviceInfo
    Inherits System.Windows.Forms.Form

    'Form se reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeviceInfo))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtVID = New System.Windows.Forms.TextBox
        Me.txtPID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnJoin = New System.Windows.Forms.Button
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.txtDevicePath = New System.Windows.Forms.TextBox
        Me.txtPath = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtButtonName = New System.Windows.Forms.TextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblTituloPutoTexto = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'txtVID
        '
        Me.txtVID.AccessibleDescription = Nothing
        Me.txtVID.AccessibleName = Nothing
        resources.ApplyResources(Me.txtVID, "txtVID")
        Me.txtVID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtVID.BackgroundImage = Nothing
        Me.txtVID.Font = Nothing
        Me.txtVID.Name = "txtVID"
        Me.txtVID.ReadOnly = true
        '
        'txtPID
        '
        Me.txtPID.AccessibleDescription = Nothing
        Me.txtPID.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPID, "txtPID")
        Me.txtPID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtPID.BackgroundImage = Nothing
        Me.txtPID.Font = Nothing
        Me.txtPID.Name = "txtPID"
        Me.txtPID.ReadOnly = true
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'btnJoin
        '
        Me.btnJoin.AccessibleDescription = Nothing
        Me.btnJoin.AccessibleName = Nothing
        resources.ApplyResources(Me.btnJoin, "btnJoin")
        Me.btnJoin.BackgroundImage = Nothing
        Me.btnJoin.Font = Nothing
        Me.btnJoin.Name = "btnJoin"
        Me.btnJoin.UseVisualStyleBackColor = true
        '
        'txtInfo
        '
        Me.txtInfo.AccessibleDescription = Nothing
        Me.txtInfo.AccessibleName = Nothing
        resources.ApplyResources(Me.txtInfo, "txtInfo")
        Me.txtInfo.BackgroundImage = Nothing
        Me.txtInfo.Font = Nothing
        Me.txtInfo.Name = "txtInfo"
        '
        'txtDevicePath
        '
        Me.txtDevicePath.AccessibleDescription = Nothing
        Me.txtDevicePath.AccessibleName = Nothing
        resources.ApplyResources(Me.txtDevicePath, "txtDevicePath")
        Me.txtDevicePath.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDevicePath.BackgroundImage = Nothing
        Me.txtDevicePath.Font = Nothing
        Me.txtDevicePath.Name = "txtDevicePath"
        Me.txtDevicePath.ReadOnly = true
        '
        'txtPath
        '
        Me.txtPath.AccessibleDescription = Nothing
        Me.txtPath.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPath, "txtPath")
        Me.txtPath.Font = Nothing
        Me.txtPath.ForeColor = System.Drawing.Color.Black
        Me.txtPath.Name = "txtPath"
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDevicePath)
        Me.GroupBox1.Controls.Add(Me.txtVID)
        Me.GroupBox1.Controls.Add(Me.txtPath)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtPID)
        Me.GroupBox1.Font = Nothing
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = false
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'txtButtonName
        '
        Me.txtButtonName.AccessibleDescription = Nothing
        Me.txtButtonName.AccessibleName = Nothing
        resources.ApplyResources(Me.txtButtonName, "txtButtonName")
        Me.txtButtonName.BackgroundImage = Nothing
        Me.txtButtonName.Font = Nothing
        Me.txtButtonName.Name = "txtButtonName"
        '
        'btnClear
        '
        Me.btnClear.AccessibleDescription = Nothing
        Me.btnClear.AccessibleName = Nothing
        resources.ApplyResources(Me.btnClear, "btnClear")
        Me.btnClear.BackgroundImage = Nothing
        Me.btnClear.Font = Nothing
        Me.btnClear.Name = "btnClear"
        Me.btnClear.UseVisualStyleBackColor = true
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Font = Nothing
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Name = "Label4"
        '
        'lblInfo
        '
        Me.lblInfo.AccessibleDescription = Nothing
        Me.lblInfo.AccessibleName = Nothing
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Font = Nothing
        Me.lblInfo.Name = "lblInfo"
        '
        'lblTituloPutoTexto
        '
        Me.lblTituloPutoTexto.AccessibleDescription = Nothing
        Me.lblTituloPutoTexto.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTituloPutoTexto, "lblTituloPutoTexto")
        Me.lblTituloPutoTexto.Name = "lblTituloPutoTexto"
        '
        'frmDeviceInfo
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.lblTituloPutoTexto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.txtButtonName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.btnJoin)
        Me.Controls.Add(Me.lblInfo)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.MaximizeBox = false
        Me.Name = "frmDeviceInfo"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVID As System.Windows.Forms.TextBox
    Friend WithEvents txtPID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnJoin As System.Windows.Forms.Button
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents txtDevicePath As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtButtonName As System.Windows.Forms.TextBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblTituloPutoTexto As System.Windows.Forms.Label

End Class
