<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashIXTEVEL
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplashIXTEVEL))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lblMarcasRegistradas = New System.Windows.Forms.Label()
        Me.lblDescripcionDetallada = New System.Windows.Forms.Label()
        Me.lblAvisos = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblApplicationName = New System.Windows.Forms.Label()
        Me.EjecucionesPrueba = New System.Windows.Forms.Label()
        Me.lblSubTitle = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblInfoSaaS = New System.Windows.Forms.Label()
        Me.lnkHWHardware = New System.Windows.Forms.LinkLabel()
        Me.lnkSWHardware = New System.Windows.Forms.LinkLabel()
        Me.lnkSeller = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbSyreRa = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSyreRa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.Transparent
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancelar, "btnCancelar")
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'lblMarcasRegistradas
        '
        Me.lblMarcasRegistradas.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMarcasRegistradas, "lblMarcasRegistradas")
        Me.lblMarcasRegistradas.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblMarcasRegistradas.Name = "lblMarcasRegistradas"
        '
        'lblDescripcionDetallada
        '
        Me.lblDescripcionDetallada.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDescripcionDetallada, "lblDescripcionDetallada")
        Me.lblDescripcionDetallada.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblDescripcionDetallada.Name = "lblDescripcionDetallada"
        '
        'lblAvisos
        '
        Me.lblAvisos.BackColor = System.Drawing.Color.Transparent
        Me.lblAvisos.Cursor = System.Windows.Forms.Cursors.WaitCursor
        resources.ApplyResources(Me.lblAvisos, "lblAvisos")
        Me.lblAvisos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.lblAvisos.Name = "lblAvisos"
        Me.lblAvisos.UseWaitCursor = True
        '
        'lblDescripcion
        '
        Me.lblDescripcion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDescripcion, "lblDescripcion")
        Me.lblDescripcion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.lblDescripcion.Name = "lblDescripcion"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblVersion.Name = "lblVersion"
        '
        'lblApplicationName
        '
        Me.lblApplicationName.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblApplicationName, "lblApplicationName")
        Me.lblApplicationName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.lblApplicationName.Name = "lblApplicationName"
        '
        'EjecucionesPrueba
        '
        resources.ApplyResources(Me.EjecucionesPrueba, "EjecucionesPrueba")
        Me.EjecucionesPrueba.BackColor = System.Drawing.Color.Transparent
        Me.EjecucionesPrueba.ForeColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.EjecucionesPrueba.Name = "EjecucionesPrueba"
        Me.EjecucionesPrueba.UseWaitCursor = True
        '
        'lblSubTitle
        '
        Me.lblSubTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSubTitle, "lblSubTitle")
        Me.lblSubTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.lblSubTitle.Name = "lblSubTitle"
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblCopyright.Name = "lblCopyright"
        '
        'lblInfoSaaS
        '
        Me.lblInfoSaaS.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblInfoSaaS, "lblInfoSaaS")
        Me.lblInfoSaaS.ForeColor = System.Drawing.Color.White
        Me.lblInfoSaaS.Name = "lblInfoSaaS"
        '
        'lnkHWHardware
        '
        Me.lnkHWHardware.ActiveLinkColor = System.Drawing.Color.LightGray
        Me.lnkHWHardware.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lnkHWHardware, "lnkHWHardware")
        Me.lnkHWHardware.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkHWHardware.Name = "lnkHWHardware"
        Me.lnkHWHardware.TabStop = True
        '
        'lnkSWHardware
        '
        Me.lnkSWHardware.ActiveLinkColor = System.Drawing.Color.LightGray
        Me.lnkSWHardware.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lnkSWHardware, "lnkSWHardware")
        Me.lnkSWHardware.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkSWHardware.Name = "lnkSWHardware"
        Me.lnkSWHardware.TabStop = True
        '
        'lnkSeller
        '
        Me.lnkSeller.ActiveLinkColor = System.Drawing.Color.LightGray
        Me.lnkSeller.BackColor = System.Drawing.Color.Transparent
        Me.lnkSeller.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lnkSeller, "lnkSeller")
        Me.lnkSeller.ForeColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.lnkSeller.LinkColor = System.Drawing.Color.Black
        Me.lnkSeller.Name = "lnkSeller"
        Me.lnkSeller.TabStop = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'pbSyreRa
        '
        Me.pbSyreRa.BackColor = System.Drawing.Color.Transparent
        Me.pbSyreRa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbSyreRa.Image = Global.Octopus.My.Resources.Resources.logo_Syrera
        resources.ApplyResources(Me.pbSyreRa, "pbSyreRa")
        Me.pbSyreRa.Name = "pbSyreRa"
        Me.pbSyreRa.TabStop = False
        '
        'frmSplashIXTEVEL
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.pbSyreRa)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lnkSeller)
        Me.Controls.Add(Me.lblInfoSaaS)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblSubTitle)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.lblMarcasRegistradas)
        Me.Controls.Add(Me.lblDescripcionDetallada)
        Me.Controls.Add(Me.lblAvisos)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.lblApplicationName)
        Me.Controls.Add(Me.EjecucionesPrueba)
        Me.Controls.Add(Me.lnkSWHardware)
        Me.Controls.Add(Me.lnkHWHardware)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplashIXTEVEL"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSyreRa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lblMarcasRegistradas As System.Windows.Forms.Label
    Friend WithEvents lblDescripcionDetallada As System.Windows.Forms.Label
    Friend WithEvents lblAvisos As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblApplicationName As System.Windows.Forms.Label
    Friend WithEvents EjecucionesPrueba As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblInfoSaaS As System.Windows.Forms.Label
    Friend WithEvents lnkHWHardware As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSWHardware As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSeller As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbSyreRa As System.Windows.Forms.PictureBox
End Class
