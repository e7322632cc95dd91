' Declares the main Windows Forms window for configuring and using key or pedal devices, marked as
' designer-generated. The window holds profile, options and print menus, a device combo box, a
' grid of key-to-action rows, a pedal picture and add, edit, delete and print buttons. It also
' holds timing constants, two Windows message IDs, a list of key configurations, and saved
' positions and sizes for the picture and grid. Several fields are Shared, so they hold one value
' for every instance of the form. Dispose releases the designer's component container before the
' base form is disposed.
Imports System.Security.Permissions
Imports Tools.LibCommon

Imports CloneObjects
Imports Microsoft.Win32
Imports InputSimulator
Imports System.Diagnostics
Imports System.Resources
Imports KeysConfig
Imports Localizacion
Imports Tools.LibCommon.modComunes
Imports Tools.LibCommon.modFile
Imports System.Runtime.InteropServices
Imports ConfiguracionTeclas
Imports System.Threading
Imports ActivationLib
Imports Tools.LibCommon.modApplication

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Octopus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True,
            ' and only when the container was created; a finalizer call with disposing False skips
            ' this step.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form runs last, so the contained components are released before the form's
            ' own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method with a matching Handles clause be attached automatically each
    ''' time one of these fields is assigned.
    ''' </summary>
    Friend WithEvents MenuTranscripcionMultiple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuIconoTranscripcion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTranscripcionDrapDrop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPerfil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPerfilAbrir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPerfilCerrar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPerfilNuevo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuPefilSalir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPerfilReciente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuIconoPerfil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTipIconQuickTypist As System.Windows.Forms.ToolTip
    Friend WithEvents NederlandsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbDevices As System.Windows.Forms.ComboBox
    Friend WithEvents dgvAcciones As System.Windows.Forms.DataGridView
    Friend WithEvents picPedalImage As System.Windows.Forms.PictureBox
    Friend WithEvents MenuViewStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuPerfilLaunch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOptionsNaturally As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuIconoOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelpSyreRa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TmrCerrarDragon As System.Windows.Forms.Timer
    Friend WithEvents TmrDragonEjecutado As System.Windows.Forms.Timer
    Friend WithEvents MenuOptionsReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SyreRaSoftwareInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents MenuToolsOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents MenuToolsRestore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblIntrucciones As System.Windows.Forms.Label
    Friend WithEvents tlpBotones As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpCombo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSelectDevice As System.Windows.Forms.Label
    Friend WithEvents MenuOptionsProxy As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' KeyPedalButton and Action are the two text columns of dgvAcciones.
    ''' </summary>
    Friend WithEvents KeyPedalButton As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Action As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MenuPerfilPrint As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The preview, document and print dialogs below are separate instances, with
    ''' MyPrintDocumentCurrent kept apart from MyPrintDocument.
    ''' </summary>
    Friend WithEvents MyPrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents MyPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents MyPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents MenuPerfilImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPerfilExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPrintCurrent As System.Windows.Forms.Button
    ''' <summary>
    ''' PrintForm comes from the Visual Basic PowerPacks library, which prints the form's visual
    ''' content.
    ''' </summary>
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents MyPrintDocumentCurrent As System.Drawing.Printing.PrintDocument
    Friend WithEvents MenuViewReducedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPerfilPrintCurrent As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The three timing values are in milliseconds, going by the MS suffix. The first-repeat value
    ''' of 700 is about 23 times the repeat value of 30.
    ''' </summary>
    Private Const TIEMPO_REPETICION_MS As Integer = 30
    Private Const TIEMPO_PRIMERA_REPETICION_MS As Integer = 700
    Private Const TIEMPO_ESPERA_SCRIPT_MS As Integer = 50
    ''' <summary>
    ''' WM_KEYDOWN, 256, is the standard Win32 key-down message ID (0x0100). It is Public so code
    ''' outside the form can use it.
    ''' </summary>
    Public Const WM_KEYDOWN As Integer = 256
    ''' <summary>
    ''' WM_NCACTIVATE, 134, is the Win32 message ID (0x0086) sent when a window's non-client area is
    ''' activated or deactivated.
    ''' </summary>
    Public Const WM_NCACTIVATE As Integer = 134
    ''' <summary>
    ''' Because this field is Shared, one device object and its events serve every instance of the
    ''' form.
    ''' </summary>
    Friend Shared WithEvents m_teclasFuncion As ControlPedales.CDispositivoTeclas
    Private m_ListaConfiguracion As System.Collections.Generic.List(Of ConfiguracionTeclas.ConfiguracionTecla)
    ''' <summary>
    ''' These five Shared fields, señal, señalAntigua, señalLocked, controlNuestro and Activado,
    ''' hold one value common to all instances of the form.
    ''' </summary>
    Private Shared señal As Integer
    Private Shared señalAntigua As Integer
    Private Shared señalLocked As Object
    Private Shared controlNuestro As Boolean
    Private Shared Activado As Boolean
    Private m_CultureDragon As System.Globalization.CultureInfo
    ''' <summary>
    ''' The suffixes V and H each group four values: the picture's location and size and the grid's
    ''' location and size. That gives two independent layouts of the same controls.
    ''' </summary>
    Private m_InicialImageLocationV As System.Drawing.Point
    Private m_InicialImageSizeV As System.Drawing.Size
    Private m_InicialGridLocationV As System.Drawing.Point
    Private m_InicialGridSizeV As System.Drawing.Size
    Private m_InicialImageLocationH As System.Drawing.Point
    Private m_InicialImageSizeH As System.Drawing.Size
    Private m_InicialGridLocationH As System.Drawing.Point
    Private m_InicialGridSizeH As System.Drawing.Size
    ''' <summary>
    ''' Holds a reference to a separate thread, so it can be kept and reached later from the form.
    ''' </summary>
    Private hiloMantenida As System.Threading.Thread
    Private m_AnchuraDefectoDataGrid As Integer
    Private MouseDownLoc As System.Drawing.Point
    ''' <summary>
    ''' Shared like the flags above, so a change to it is seen by every instance of the form.
    ''' </summary>
    Private Shared añadirEspera As Boolean
End Class
