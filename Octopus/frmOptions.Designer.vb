<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.cbRunStartWindows = New System.Windows.Forms.CheckBox()
        Me.gbMicStatus = New System.Windows.Forms.GroupBox()
        Me.lblOpacity = New System.Windows.Forms.Label()
        Me.numericOpacity = New System.Windows.Forms.NumericUpDown()
        Me.lblTamanoIcono = New System.Windows.Forms.Label()
        Me.numericSize = New System.Windows.Forms.NumericUpDown()
        Me.cbImagenPantalla = New System.Windows.Forms.CheckBox()
        Me.cbIconoBarra = New System.Windows.Forms.CheckBox()
        Me.cbSoportePremium = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabGeneral = New System.Windows.Forms.TabPage()
        Me.TabGenericDevice = New System.Windows.Forms.TabPage()
        Me.lblTituloNegrita = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pbLed = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnConfigGenerico = New System.Windows.Forms.Button()
        Me.btnStopConfig = New System.Windows.Forms.Button()
        Me.lblNotaGenerico = New System.Windows.Forms.Label()
        Me.lblConfigGenerico = New System.Windows.Forms.Label()
        Me.tmrLed = New System.Windows.Forms.Timer(Me.components)
        Me.gbMicStatus.SuspendLayout()
        CType(Me.numericOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.TabGenericDevice.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pbLed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbRunStartWindows
        '
        Me.cbRunStartWindows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbRunStartWindows.AutoSize = True
        Me.cbRunStartWindows.Checked = True
        Me.cbRunStartWindows.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbRunStartWindows.Location = New System.Drawing.Point(16, 16)
        Me.cbRunStartWindows.Name = "cbRunStartWindows"
        Me.cbRunStartWindows.Size = New System.Drawing.Size(143, 17)
        Me.cbRunStartWindows.TabIndex = 0
        Me.cbRunStartWindows.Text = "&Run on Windows startup"
        Me.cbRunStartWindows.UseVisualStyleBackColor = True
        '
        'gbMicStatus
        '
        Me.gbMicStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMicStatus.Controls.Add(Me.lblOpacity)
        Me.gbMicStatus.Controls.Add(Me.numericOpacity)
        Me.gbMicStatus.Controls.Add(Me.lblTamanoIcono)
        Me.gbMicStatus.Controls.Add(Me.numericSize)
        Me.gbMicStatus.Controls.Add(Me.cbImagenPantalla)
        Me.gbMicStatus.Controls.Add(Me.cbIconoBarra)
        Me.gbMicStatus.ForeColor = System.Drawing.Color.Blue
        Me.gbMicStatus.Location = New System.Drawing.Point(16, 111)
        Me.gbMicStatus.Name = "gbMicStatus"
        Me.gbMicStatus.Size = New System.Drawing.Size(439, 150)
        Me.gbMicStatus.TabIndex = 1
        Me.gbMicStatus.TabStop = False
        Me.gbMicStatus.Text = "Show Microphone status (On/Off/Sleep) with special icons:"
        '
        'lblOpacity
        '
        Me.lblOpacity.AutoSize = True
        Me.lblOpacity.ForeColor = System.Drawing.Color.Black
        Me.lblOpacity.Location = New System.Drawing.Point(33, 116)
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.Size = New System.Drawing.Size(46, 13)
        Me.lblOpacity.TabIndex = 7
        Me.lblOpacity.Text = "Opacity:"
        '
        'numericOpacity
        '
        Me.numericOpacity.AutoSize = True
        Me.numericOpacity.Location = New System.Drawing.Point(85, 114)
        Me.numericOpacity.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numericOpacity.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericOpacity.Name = "numericOpacity"
        Me.numericOpacity.ReadOnly = True
        Me.numericOpacity.Size = New System.Drawing.Size(45, 20)
        Me.numericOpacity.TabIndex = 6
        Me.numericOpacity.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'lblTamanoIcono
        '
        Me.lblTamanoIcono.AutoSize = True
        Me.lblTamanoIcono.ForeColor = System.Drawing.Color.Black
        Me.lblTamanoIcono.Location = New System.Drawing.Point(33, 90)
        Me.lblTamanoIcono.Name = "lblTamanoIcono"
        Me.lblTamanoIcono.Size = New System.Drawing.Size(30, 13)
        Me.lblTamanoIcono.TabIndex = 5
        Me.lblTamanoIcono.Text = "Size:"
        '
        'numericSize
        '
        Me.numericSize.AutoSize = True
        Me.numericSize.Location = New System.Drawing.Point(85, 88)
        Me.numericSize.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numericSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericSize.Name = "numericSize"
        Me.numericSize.ReadOnly = True
        Me.numericSize.Size = New System.Drawing.Size(45, 20)
        Me.numericSize.TabIndex = 4
        Me.numericSize.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'cbImagenPantalla
        '
        Me.cbImagenPantalla.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbImagenPantalla.AutoSize = True
        Me.cbImagenPantalla.Checked = True
        Me.cbImagenPantalla.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbImagenPantalla.ForeColor = System.Drawing.Color.Black
        Me.cbImagenPantalla.Location = New System.Drawing.Point(18, 58)
        Me.cbImagenPantalla.Name = "cbImagenPantalla"
        Me.cbImagenPantalla.Size = New System.Drawing.Size(388, 17)
        Me.cbImagenPantalla.TabIndex = 3
        Me.cbImagenPantalla.Text = "&Anywhere in the Screen (Drag && Drop) when a Dragon User Profile is opened"
        Me.cbImagenPantalla.UseVisualStyleBackColor = True
        '
        'cbIconoBarra
        '
        Me.cbIconoBarra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbIconoBarra.AutoSize = True
        Me.cbIconoBarra.Checked = True
        Me.cbIconoBarra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbIconoBarra.ForeColor = System.Drawing.Color.Black
        Me.cbIconoBarra.Location = New System.Drawing.Point(18, 28)
        Me.cbIconoBarra.Name = "cbIconoBarra"
        Me.cbIconoBarra.Size = New System.Drawing.Size(231, 17)
        Me.cbIconoBarra.TabIndex = 2
        Me.cbIconoBarra.Text = "In the Windows &bar (animated icon of OUC)"
        Me.cbIconoBarra.UseVisualStyleBackColor = True
        '
        'cbSoportePremium
        '
        Me.cbSoportePremium.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSoportePremium.Checked = True
        Me.cbSoportePremium.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSoportePremium.Location = New System.Drawing.Point(16, 37)
        Me.cbSoportePremium.Name = "cbSoportePremium"
        Me.cbSoportePremium.Size = New System.Drawing.Size(436, 59)
        Me.cbSoportePremium.TabIndex = 1
        Me.cbSoportePremium.Text = "&Support the Dragon Commands ""next field"" and ""previous field"" when the text is de" & _
            "limited by ""[ ]"" also with the Home, Preferred and Premium versions in Microsoft" & _
            " Word templates or documents"
        Me.cbSoportePremium.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancelar, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnAceptar, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(15, 327)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(10)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(486, 35)
        Me.TableLayoutPanel2.TabIndex = 20
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancelar.Location = New System.Drawing.Point(408, 9)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = "&Cancel"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAceptar.Location = New System.Drawing.Point(308, 9)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "&OK"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabGeneral)
        Me.TabControl1.Controls.Add(Me.TabGenericDevice)
        Me.TabControl1.Location = New System.Drawing.Point(18, 18)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(481, 302)
        Me.TabControl1.TabIndex = 21
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.cbSoportePremium)
        Me.TabGeneral.Controls.Add(Me.cbRunStartWindows)
        Me.TabGeneral.Controls.Add(Me.gbMicStatus)
        Me.TabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGeneral.Size = New System.Drawing.Size(473, 276)
        Me.TabGeneral.TabIndex = 0
        Me.TabGeneral.Text = "General"
        Me.TabGeneral.UseVisualStyleBackColor = True
        '
        'TabGenericDevice
        '
        Me.TabGenericDevice.Controls.Add(Me.lblTituloNegrita)
        Me.TabGenericDevice.Controls.Add(Me.TableLayoutPanel1)
        Me.TabGenericDevice.Controls.Add(Me.lblNotaGenerico)
        Me.TabGenericDevice.Controls.Add(Me.lblConfigGenerico)
        Me.TabGenericDevice.Location = New System.Drawing.Point(4, 22)
        Me.TabGenericDevice.Name = "TabGenericDevice"
        Me.TabGenericDevice.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGenericDevice.Size = New System.Drawing.Size(473, 276)
        Me.TabGenericDevice.TabIndex = 1
        Me.TabGenericDevice.Text = "Autolearn"
        Me.TabGenericDevice.UseVisualStyleBackColor = True
        '
        'lblTituloNegrita
        '
        Me.lblTituloNegrita.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTituloNegrita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloNegrita.Location = New System.Drawing.Point(16, 18)
        Me.lblTituloNegrita.Name = "lblTituloNegrita"
        Me.lblTituloNegrita.Size = New System.Drawing.Size(441, 26)
        Me.lblTituloNegrita.TabIndex = 22
        Me.lblTituloNegrita.Text = "Procedure for not yet supported (unrecognized) USB HID Devices (*):"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pbLed, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(19, 147)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(438, 68)
        Me.TableLayoutPanel1.TabIndex = 21
        '
        'pbLed
        '
        Me.pbLed.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbLed.Image = Global.Octopus.My.Resources.Resources.LedOff
        Me.pbLed.Location = New System.Drawing.Point(217, 3)
        Me.pbLed.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.pbLed.Name = "pbLed"
        Me.pbLed.Size = New System.Drawing.Size(55, 62)
        Me.pbLed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLed.TabIndex = 3
        Me.pbLed.TabStop = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnConfigGenerico, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnStopConfig, 0, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(170, 62)
        Me.TableLayoutPanel3.TabIndex = 4
        '
        'btnConfigGenerico
        '
        Me.btnConfigGenerico.AutoSize = True
        Me.btnConfigGenerico.Location = New System.Drawing.Point(3, 3)
        Me.btnConfigGenerico.Name = "btnConfigGenerico"
        Me.btnConfigGenerico.Size = New System.Drawing.Size(118, 23)
        Me.btnConfigGenerico.TabIndex = 0
        Me.btnConfigGenerico.Text = "Start Configuration..."
        Me.btnConfigGenerico.UseVisualStyleBackColor = True
        '
        'btnStopConfig
        '
        Me.btnStopConfig.AutoSize = True
        Me.btnStopConfig.Enabled = False
        Me.btnStopConfig.Location = New System.Drawing.Point(3, 32)
        Me.btnStopConfig.Name = "btnStopConfig"
        Me.btnStopConfig.Size = New System.Drawing.Size(118, 23)
        Me.btnStopConfig.TabIndex = 2
        Me.btnStopConfig.Text = "Finish Configuration..."
        Me.btnStopConfig.UseVisualStyleBackColor = True
        '
        'lblNotaGenerico
        '
        Me.lblNotaGenerico.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotaGenerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotaGenerico.Location = New System.Drawing.Point(16, 219)
        Me.lblNotaGenerico.Name = "lblNotaGenerico"
        Me.lblNotaGenerico.Size = New System.Drawing.Size(441, 43)
        Me.lblNotaGenerico.TabIndex = 22
        Me.lblNotaGenerico.Text = "(*) In case of failure, submit us a request for compatibility of the Device throu" & _
            "gh the 'Report incompatibility or problem' formular..."
        Me.lblNotaGenerico.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblConfigGenerico
        '
        Me.lblConfigGenerico.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConfigGenerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigGenerico.Location = New System.Drawing.Point(16, 18)
        Me.lblConfigGenerico.Name = "lblConfigGenerico"
        Me.lblConfigGenerico.Size = New System.Drawing.Size(441, 133)
        Me.lblConfigGenerico.TabIndex = 1
        Me.lblConfigGenerico.Text = resources.GetString("lblConfigGenerico.Text")
        '
        'tmrLed
        '
        Me.tmrLed.Interval = 1000
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 377)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.Padding = New System.Windows.Forms.Padding(15)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.gbMicStatus.ResumeLayout(False)
        Me.gbMicStatus.PerformLayout()
        CType(Me.numericOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.TabGeneral.PerformLayout()
        Me.TabGenericDevice.ResumeLayout(False)
        Me.TabGenericDevice.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.pbLed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbRunStartWindows As System.Windows.Forms.CheckBox
    Friend WithEvents gbMicStatus As System.Windows.Forms.GroupBox
    Friend WithEvents cbImagenPantalla As System.Windows.Forms.CheckBox
    Friend WithEvents cbIconoBarra As System.Windows.Forms.CheckBox
    Friend WithEvents cbSoportePremium As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabGenericDevice As System.Windows.Forms.TabPage
    Friend WithEvents lblConfigGenerico As System.Windows.Forms.Label
    Friend WithEvents btnConfigGenerico As System.Windows.Forms.Button
    Friend WithEvents btnStopConfig As System.Windows.Forms.Button
    Friend WithEvents tmrLed As System.Windows.Forms.Timer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNotaGenerico As System.Windows.Forms.Label
    Friend WithEvents lblTamanoIcono As System.Windows.Forms.Label
    Friend WithEvents numericSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents pbLed As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTituloNegrita As System.Windows.Forms.Label
    Friend WithEvents lblOpacity As System.Windows.Forms.Label
    Friend WithEvents numericOpacity As System.Windows.Forms.NumericUpDown
End Class
