<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOlympusRS27_28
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOlympusRS27_28))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkRS28 = New System.Windows.Forms.RadioButton()
        Me.chkRS27 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblTextOlympus = New System.Windows.Forms.Label()
        Me.chkDontShow = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.chkRS28)
        Me.GroupBox1.Controls.Add(Me.chkRS27)
        Me.GroupBox1.ForeColor = System.Drawing.Color.MediumBlue
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkRS28
        '
        resources.ApplyResources(Me.chkRS28, "chkRS28")
        Me.chkRS28.ForeColor = System.Drawing.Color.Black
        Me.chkRS28.Name = "chkRS28"
        Me.chkRS28.UseVisualStyleBackColor = True
        '
        'chkRS27
        '
        resources.ApplyResources(Me.chkRS27, "chkRS27")
        Me.chkRS27.Checked = True
        Me.chkRS27.ForeColor = System.Drawing.Color.Black
        Me.chkRS27.Name = "chkRS27"
        Me.chkRS27.TabStop = True
        Me.chkRS27.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblTextOlympus
        '
        resources.ApplyResources(Me.lblTextOlympus, "lblTextOlympus")
        Me.lblTextOlympus.Name = "lblTextOlympus"
        '
        'chkDontShow
        '
        resources.ApplyResources(Me.chkDontShow, "chkDontShow")
        Me.chkDontShow.Name = "chkDontShow"
        Me.chkDontShow.UseVisualStyleBackColor = True
        '
        'frmOlympusRS27_28
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkDontShow)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblTextOlympus)
        Me.Controls.Add(Me.Button1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOlympusRS27_28"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRS28 As System.Windows.Forms.RadioButton
    Friend WithEvents chkRS27 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblTextOlympus As System.Windows.Forms.Label
    Friend WithEvents chkDontShow As System.Windows.Forms.CheckBox
End Class
