Imports System.Globalization
Imports LogFile
Imports PedalControl
Imports InterceptKeys
Imports System.ComponentModel
Imports Localization
Imports ConfiguracionTeclas
Imports CopiarObjetos
Imports KeysConfig
Imports OurKeysLibrary
Imports Octopus.My

''' <summary>
''' Dialog that edits pedal actions on private copies of the configuration list. The caller reads
''' ListaConfiguracion after OK. It also opens nested copies of itself to edit script steps and
''' press/release actions.
''' </summary>
Public Class frmElegirTeclas

  'OBJETOS DEL FORMULARIO
  Private m_Key As Keys = Keys.None

  ''ATRIBUTOS LECTURA Y ESCRITURA
  Private m_Configuracion As ConfiguracionTecla
  Private m_ListaConfiguracion As List(Of ConfiguracionTecla)

  ''Tenemos que definir el modo de trabajo, si es teclas o comandos porque
  '' el comportamiento cambia un tanto
  Private m_ModoFuncionamiento As Modo

  ''Tenemos que definir cuál es la pestaña que tenemos que mostrar cuando lo abramos
  ''en función del pedal inicial que hemos pulsado
  Private m_PedalInicial As Pedales

  Private m_gkh As globalKeyboardHook
  Private m_NumeroPalabras As Integer
  Private m_ListaScript As List(Of ConfiguracionTecla)

  Public ReadOnly Property Configuracion As ConfiguracionTecla
    Get
      Return m_Configuracion
    End Get
  End Property

  ''' <summary>
  ''' The working copies, which the caller reads after OK. In advanced mode the edits are inside
  ''' each entry's ConfTeclaPersonalizada.
  ''' </summary>
  Public ReadOnly Property ListaConfiguracion As List(Of ConfiguracionTecla)
    Get
      Return m_ListaConfiguracion
    End Get
  End Property

  Public ReadOnly Property NumeroPalabras As Integer
    Get
      Return m_NumeroPalabras
    End Get
  End Property

#Region "Constructor del Formulario"
  Public Sub New(ByVal pedal As Pedales, ByVal lista As List(Of ConfiguracionTecla), ByVal modoFuncionamiento As Modo, ByVal gkh As globalKeyboardHook, ByVal CultureDragon As CultureInfo, ByVal NumeroPalabras As Integer)

    ' Llamada necesaria para el diseñador.
    Try

      'Inicializamos componentes
      m_CultureDragon = CultureDragon
      m_ListaConfiguracion = New List(Of ConfiguracionTecla)

      m_ModoFuncionamiento = modoFuncionamiento

      m_PedalInicial = pedal

      m_gkh = gkh

      m_NumeroPalabras = NumeroPalabras

      'Copiamos la lista de acciones en un nueva lista, de modo que sólo cuando se pulse OK, se copiará la lista
      'en la lista de la aplicación. Tendremos que hacer el copiado manual
      For Each item In lista
        ' Each pedal gets its own copy, so edits here only reach the caller through
        ' ListaConfiguracion after OK. Until cargarConfiguracion runs, m_Configuracion is the last
        ' copied item. With an empty list it stays Nothing.
        m_Configuracion = CopiarObjetos.Copiadora(Of ConfiguracionTecla).Copiar(item)

        'Trasladamos el modo de funcionamiento a la configuración individual
        If modoFuncionamiento = Modo.Personalizado Then
          m_Configuracion.TipoIndividual = Modo.Personalizado
        End If

        m_ListaConfiguracion.Add(m_Configuracion)
      Next

      Try

        InitializeComponent()

      Catch ex As Exception
        LogFile.CLogFile.addError(ex)
      End Try
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

#End Region

#Region "Iniciadores del Formulario"
  Public Sub iniciar(ByVal pedal As Pedales)
    Try
      If m_ListaConfiguracion IsNot Nothing Then

        ' A script step being added to an empty script has no entry to load. Only the tab set is
        ' prepared, and the dialog opens on Keys.
        If m_ModoFuncionamiento = Modo.Script And m_ListaConfiguracion.Count < 1 Then
          'Ocultar las pestañas no válidas
          TabGroup.TabPages.Remove(Me.TabManual)
          TabGroup.TabPages.Remove(Me.TabScript)
          TabGroup.SelectedTab = Me.TabKeys

          Exit Sub
        End If

        'Ponemos las propiedades de las imágenes
        picIzquierdo.Image = My.Resources.PIzquierdo
        picCentral.Image = My.Resources.PCentral
        picDerecho.Image = My.Resources.PDerecho

        'Asignamos los LinkLabel a los controles
        If m_ListaConfiguracion.Count > 2 Then
          ' Indices 0, 1 and 2 are the left, centre and right pedals. The labels are filled only
          ' when all three entries exist.
          Dim h As OurKey = New OurKey(m_ListaConfiguracion(0).TeclaAsociada)
          Dim m As OurKey = New OurKey(m_ListaConfiguracion(1).TeclaAsociada)
          Dim b As OurKey = New OurKey(m_ListaConfiguracion(2).TeclaAsociada)
          lblTeclaAsociadaIzquierda.Text = ("{" & h.ToString & "}")
          lblTeclaAsociadaCentral.Text = ("{" & m.ToString & "}")
          lblTeclaAsociadaDerecha.Text = ("{" & b.ToString & "}")
        End If

        'Cargamos la configuración correspondiente al pedal
        cargarConfiguracion(pedal)

        'Sacamos la tecla simple del control Teclas y su valor PL
        If m_Configuracion.ConfTeclaSimple IsNot Nothing Then
          Me.txtTeclas.Text = m_Configuracion.ConfTeclaSimple.ToString()
          Me.chkPulsacionLarga.Checked = m_Configuracion.ConfTeclaSimple.PulsacionLarga
        End If

        'Indicamos la pestaña activa
        Select Case m_ModoFuncionamiento
          Case Modo.Comandos
            ' Single-purpose modes keep only their own page, so btnAceptar can only store that
            ' type.
            TabGroup.TabPages.Clear()
            TabGroup.TabPages.Add(TabDragonCommands)
            'poner el foco
            Me.cmbElegirComando.Select()
          Case Modo.DragonHotKey
            TabGroup.TabPages.Clear()
            TabGroup.TabPages.Add(TabDragonHotKeys)
            'poner el foco
            Me.cmdFuncionesDragonHotKeys.Select()
          Case Modo.Teclado
            TabGroup.TabPages.Clear()
            TabGroup.TabPages.Add(TabKeys)
            btnChange.Select()
          Case Modo.Transcripcion
            TabGroup.TabPages.Clear()
            TabGroup.TabPages.Add(TabTranscription)
            Me.cmbTranscription.Select()
          Case Modo.Manual
            TabGroup.TabPages.Clear()
            TabGroup.TabPages.Add(Me.TabManual)
            'poner el foco
            Me.cmbManual.Select()
          Case Modo.Windows
            TabGroup.TabPages.Clear()
            TabGroup.TabPages.Add(Me.TabWindows)
            'poner el foco
            Me.cmbElegirAccionWindows.Select()
          ' Advanced and script modes keep several pages and open on the one matching the entry's
          ' own TipoIndividual.
          Case Modo.Personalizado
            TabGroup.TabPages.Remove(Me.TabManual)
            'En este caso, ignoramos el modo y miramos en el tipo individual
            Select Case Me.m_Configuracion.TipoIndividual
              Case Modo.Teclado
                TabGroup.SelectedTab = Me.TabKeys
              Case Modo.DragonHotKey
                TabGroup.SelectedTab = Me.TabDragonHotKeys
              Case Modo.Comandos
                TabGroup.SelectedTab = Me.TabDragonCommands
              Case Modo.Transcripcion
                TabGroup.SelectedTab = Me.TabTranscription
              Case Modo.Texto
                TabGroup.SelectedTab = Me.TabText
              Case Modo.Script
                TabGroup.SelectedTab = Me.TabScript
              Case Modo.LanzarAplicacion
                TabGroup.SelectedTab = Me.TabApplication
              Case Modo.Windows
                TabGroup.SelectedTab = Me.TabWindows
              Case Modo.Avanzado
                TabGroup.SelectedTab = Me.TabAdvanced
            End Select
          Case Modo.Script 'Para el ScriptMode en acciones del script sólo se ofrecen K,C, THK y T
            TabGroup.TabPages.Remove(Me.TabManual)
            TabGroup.TabPages.Remove(Me.TabScript)

            Select Case Me.m_Configuracion.TipoIndividual
              Case Modo.Teclado
                TabGroup.SelectedTab = Me.TabKeys
              Case Modo.DragonHotKey
                TabGroup.SelectedTab = Me.TabDragonHotKeys
              Case Modo.Comandos
                TabGroup.SelectedTab = Me.TabDragonCommands
              Case Modo.Transcripcion
                TabGroup.SelectedTab = Me.TabTranscription
              Case Modo.Texto
                TabGroup.SelectedTab = Me.TabText
            End Select
          ' A press or release action is edited with Modo.Avanzado. Removing TabAdvanced here stops
          ' a press/release action from containing another one.
          Case Modo.Avanzado
            TabGroup.TabPages.Remove(Me.TabManual)
            TabGroup.TabPages.Remove(Me.TabAdvanced)
        End Select

        'Asignamos valores a los Combos Box
        Me.cmbTranscription.SelectedIndex = CInt(m_Configuracion.ConfTranscripcion.Funcion)
        ' These assignments run without the ignore flags, so the change handlers fire and write
        ' the shown values back into m_Configuracion.
        Me.cmbNumeroPalabras.Text = m_NumeroPalabras.ToString

        Me.cmdFuncionesDragonHotKeys.SelectedIndex = CInt(m_Configuracion.ConfDragonHotKey.DragonHotKey)
        Me.cmbManual.SelectedIndex = CInt(m_Configuracion.ConfTranscripcionManual.TranscripcionManual)
        Me.cmbElegirComando.SelectedItem = m_Configuracion.ConfTeclaComandos.Comando

        If m_Configuracion.ConfWindows IsNot Nothing Then
          Me.cmbElegirAccionWindows.SelectedIndex = CInt(m_Configuracion.ConfWindows.WindowsAction)
        Else
          Me.cmbElegirAccionWindows.SelectedIndex = 0
        End If

        'El resto de controles
        txtComandoPersonalizado.Text = m_Configuracion.ConfTeclaComandos.ComandoString(m_CultureDragon)

        Try
          txtDescripcionComando.Text = ResourceEnumConverter.ConvertToString(m_Configuracion.ConfTeclaComandos.Comando, True)
        Catch ex As Exception
          txtDescripcionComando.Text = ""
        End Try

        Try
          lblDescripcionTranscripcion.Text = ResourceEnumConverter.ConvertToString(m_Configuracion.ConfTranscripcion.Funcion, True)
        Catch ex As Exception
          txtDescripcionComando.Text = ""
        End Try

        Try
          txtEntradaTexto.Text = m_Configuracion.ConfTexto.Texto
          chkSimKey.Checked = m_Configuracion.ConfTexto.SimularPulsacion
        Catch ex As Exception
          txtDescripcionComando.Text = ""
          chkSimKey.Checked = False
        End Try

        'SOLO si el tipo de Acción es Scripts
        Try
          ' A dialog opened in ScriptMode edits a single script step, so it does not load or show
          ' a nested script.
          If m_ModoFuncionamiento <> Modo.Script Then
            ' This is a reference to the configuration's own list. Add, wait, move and delete
            ' change ConfScript.ListaConfiguraciones directly until modificarScript replaces
            ' m_ListaScript with the sub-dialog's list.
            m_ListaScript = m_Configuracion.ConfScript.ListaConfiguraciones
            rellenarDataGridView()
          End If

        Catch ex As Exception
          txtDescripcionComando.Text = ""
        End Try

        Try
          'Limpiamos los valores del gpBox txtRutaEjecutable

          txtRutaEjecutable.Text = m_Configuracion.ConfLanzarAplicacion.RutaFichero
          txtArguments.Text = m_Configuracion.ConfLanzarAplicacion.Argumentos

          rbEjecutable.Checked = m_Configuracion.ConfLanzarAplicacion.EjecutableBool

          If rbEjecutable.Checked = False Then

            ' When the target is not an executable, a path with a dot counts as a file and one
            ' without as a folder. For example, "C:\docs\a.pdf" selects rbOther and "C:\docs"
            ' selects rbCarpeta. A folder name containing a dot is therefore shown as a file.
            If txtRutaEjecutable.Text.Contains(".") Then
              rbOther.Checked = True
            Else
              rbCarpeta.Checked = True
            End If

          End If

          cmbExecMode.SelectedIndex = m_Configuracion.ConfLanzarAplicacion.ExecMode
        Catch ex As Exception
          txtRutaEjecutable.Text = ""
          txtArguments.Text = ""
          rbEjecutable.Checked = True
          cmbExecMode.SelectedIndex = 0
        End Try

        Try

          If m_Configuracion.ConfAvanzada.PressTecla IsNot Nothing Then
            ' A stored Nothing is replaced with the blank placeholder from Load. After this, the
            ' configuration and m_ArrayPressRelease hold the same object.
            m_ArrayPressRelease(0) = m_Configuracion.ConfAvanzada.PressTecla
          Else
            'Capar posibles creaciones accidentales de nulls
            m_Configuracion.ConfAvanzada.PressTecla = m_ArrayPressRelease(0)
          End If

          ' Entries whose type is Transcription are shown as "None" rather than by their ToString.
          If m_ArrayPressRelease(0).TipoIndividual = Modo.Transcripcion Then
            tbPress.Text = "None"
          Else
            tbPress.Text = m_ArrayPressRelease(0).ToString
          End If

          If m_Configuracion.ConfAvanzada.ReleaseTecla IsNot Nothing Then
            m_ArrayPressRelease(1) = m_Configuracion.ConfAvanzada.ReleaseTecla
          Else
            'Capar posibles creaciones accidentales de nulls
            m_Configuracion.ConfAvanzada.ReleaseTecla = m_ArrayPressRelease(1)
          End If

          If m_ArrayPressRelease(1).TipoIndividual = Modo.Transcripcion Then
            tbRelease.Text = "None"
          Else
            tbRelease.Text = m_ArrayPressRelease(1).ToString
          End If

        Catch ex As Exception

        End Try

        '===========================================================================================================
        'Si no hay Dragon, deshabilitamos el acceso a los comandos de Dragon:
        '   1. Deshabilitemos comboBoxes de comandos, Hot KEYs y Transcripciones
        '   2. Si posicionado en la pestaña de comandos o hot keys, lo ponemos en la de teclas
        '===========================================================================================================
        If m_CultureDragon Is Nothing Then 'No hay Dragon
          cmbElegirComando.Enabled = False
          cmdFuncionesDragonHotKeys.Enabled = False
          cmbTranscription.Enabled = False
          cmbNumeroPalabras.Enabled = False

          If Me.TabGroup.SelectedTab Is Me.TabDragonCommands Or Me.TabGroup.SelectedTab Is Me.TabDragonHotKeys Then
            Me.TabGroup.SelectedTab = Me.TabKeys
          End If
        End If
      End If
    Catch ex As Exception
      'Si no hay lista no hay configuración para el botón, idem para cualquier problema: no dibujamos el botón
      LogFile.CLogFile.addError(ex)
    Finally
      'Sacar de la vista el control de Transcripciones
      TabGroup.TabPages.Remove(Me.TabTranscription)
    End Try

  End Sub

  Private Sub rellenarDataGridView()
    Try
      'rellenamos el dataGridView
      If m_ListaScript IsNot Nothing Then
        dgvScriptAcciones.Rows.Clear()

        For Each item In m_ListaScript
          ' Rows are rebuilt in list order, so row index equals m_ListaScript index. The move,
          ' delete and double-click handlers all rely on that match.
          dgvScriptAcciones.Rows.Add(ResourceEnumConverter.ConvertToString(item.TipoIndividual), item.ToString)
        Next
      End If
    Catch ex As Exception
      'Si me pasas una lista, me rellenas el DataGridView, si no, lo vacías
      txtDescripcionComando.Text = ""
    End Try

  End Sub


  ''' <summary>
  ''' Carga la configuración correspondiente según el pedal que le pasemos en el
  ''' parámetro numero. Los pedales son 0, 1 y 2
  ''' </summary>
  ''' <param name="numero">Valor numérico que dice el pedal que queremos ver.
  ''' Sus valores posibles son 0, 1, 2</param>
  ''' <remarks></remarks>
  Public Sub cargarConfiguracion(ByVal numero As Integer)
    Try
      If m_ListaConfiguracion IsNot Nothing Then
        If m_ListaConfiguracion(numero) IsNot Nothing Then
          'Poner el foco en un sitio
          If Me.m_ModoFuncionamiento = Modo.Personalizado Then
            ' In advanced mode the dialog edits the entry's nested ConfTeclaPersonalizada, not the
            ' entry itself. Every handler that writes to m_Configuracion therefore lands in that
            ' nested object.
            m_Configuracion = m_ListaConfiguracion.Item(numero).ConfTeclaPersonalizada
          Else
            m_Configuracion = m_ListaConfiguracion.Item(numero)
          End If
        End If
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub
#End Region
#Region "Inicios función"
  Private Sub frmElegirTeclas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      'ponemos read only la caja de texto del Comando Dragon
      txtDescripcionComando.ReadOnly = True
      tbPress.ReadOnly = True
      tbRelease.ReadOnly = True


      'Posición inicial y estado de los radioButtons de los pedales
      m_IgnorarCambioCmbTranscripcion = True
      ' Each DataSource is set with its ignore flag raised. Binding fires SelectedIndexChanged,
      ' which would otherwise write the first enum value into whatever m_Configuracion holds at
      ' that moment.
      cmbTranscription.DataSource = [Enum].GetValues(GetType(ConfiguracionTeclas.ModoTranscripcion))
      m_IgnorarCambioCmbTranscripcion = False

      m_IgnorarCambioCmbManual = True
      cmbManual.DataSource = [Enum].GetValues(GetType(ConfiguracionTeclas.ModoManual))
      m_IgnorarCambioCmbManual = False

      m_IgnorarCambioCmbDragonHotKey = True
      cmdFuncionesDragonHotKeys.DataSource = [Enum].GetValues(GetType(ConfiguracionTeclas.ModoFuncionesDragonHotKeys))
      m_IgnorarCambioCmbDragonHotKey = False

      m_IgnorarCambioCmbElegirComando = True
      cmbElegirComando.DataSource = [Enum].GetValues(GetType(ConfiguracionTeclas.ComandoDragon))
      m_IgnorarCambioCmbElegirComando = False

      'Ponemos caja de selección de Windows
      m_IgnorarCambioCmbWindows = True
      cmbElegirAccionWindows.DataSource = [Enum].GetValues(GetType(ConfiguracionTeclas.ModoWindows))
      m_IgnorarCambioCmbWindows = False

      'Inicializar valores de Press y Release
      m_ArrayPressRelease = New List(Of ConfiguracionTecla)
      m_ArrayPressRelease.Add(New ConfiguracionTecla)
      m_ArrayPressRelease.Add(New ConfiguracionTecla)


      'Tenemos que poner el modo en función del Combo, idem con el txt de los comandos
      iniciar(m_PedalInicial)


    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

  Private Sub pic_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCentral.Click, lblCentral.Click, lblIzquierdo.Click, lblDerecho.Click, picIzquierdo.Click, picDerecho.Click
    Try
      Dim ctrl As Control = CType(sender, Control)
      Dim controlName As String = ctrl.Name
      Select Case controlName
        Case picIzquierdo.Name, lblIzquierdo.Name
          Me.rbtIzquierdo.Checked = True
        Case picCentral.Name, lblCentral.Name
          Me.rbtCentral.Checked = True
        Case picDerecho.Name, lblDerecho.Name
          Me.rbtDerecho.Checked = True
      End Select
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub


  Private m_IgnorarCambioRbtPedal As Boolean = False

  Private Sub rbt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtIzquierdo.CheckedChanged, rbtCentral.CheckedChanged, rbtDerecho.CheckedChanged
    Try
      If m_IgnorarCambioRbtPedal Then
        m_IgnorarCambioRbtPedal = False

      Else
        Dim rbt As RadioButton = CType(sender, RadioButton)

        ' CheckedChanged fires for both the radio that turns off and the one that turns on. Only
        ' the newly checked one reloads a pedal.
        If rbt.Checked Then
          'Si hemos seleccionado alguno de los rbt, tenemos que mostrarlos correctamente

          'Reseteamos la imagen
          picIzquierdo.Image = My.Resources.PIzquierdo
          picCentral.Image = My.Resources.PCentral
          picDerecho.Image = My.Resources.PDerecho

          'Ponemos las imágenes
          If rbtIzquierdo.Checked = True Then
            picIzquierdo.Image = My.Resources.PAccionIzquierdo
            cargarConfiguracion(0)
          ElseIf rbtCentral.Checked = True Then
            picCentral.Image = My.Resources.PAccionCentral
            cargarConfiguracion(1)
          ElseIf rbtDerecho.Checked = True Then
            picDerecho.Image = My.Resources.PAccionDerecho
            cargarConfiguracion(2)
          End If

          txtTeclas.Text = m_Configuracion.ConfTeclaSimple.ToString()
          chkPulsacionLarga.Checked = m_Configuracion.ConfTeclaSimple.PulsacionLarga
          ' Flags are raised so that showing another pedal's values does not write them back. For
          ' transcription, that write would also set the pedal-specific correction fields.
          m_IgnorarCambioCmbElegirComando = True
          cmbElegirComando.SelectedItem = m_Configuracion.ConfTeclaComandos.Comando
          m_IgnorarCambioCmbElegirComando = False
          ' Runs after the command combo is set, because the TextChanged handler reads the combo
          ' text to store Comando in the newly loaded pedal.
          txtComandoPersonalizado.Text = m_Configuracion.ConfTeclaComandos.ComandoString(m_CultureDragon)

          m_IgnorarCambioCmbManual = True
          cmbManual.SelectedIndex = CInt(m_Configuracion.ConfTranscripcionManual.TranscripcionManual)
          m_IgnorarCambioCmbManual = False

          m_IgnorarCambioCmbTranscripcion = True
          cmbTranscription.SelectedIndex = CInt(m_Configuracion.ConfTranscripcion.Funcion)
          m_IgnorarCambioCmbTranscripcion = False

          m_IgnorarCambioCmbDragonHotKey = True
          cmdFuncionesDragonHotKeys.SelectedIndex = CInt(m_Configuracion.ConfDragonHotKey.DragonHotKey)
          m_IgnorarCambioCmbDragonHotKey = False

        End If
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

#End Region
#Region "Función botones Aceptar Cancelar"
  Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
    Try
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    Try
      'Si el TabGroup tiene como tab "Texto" recogemos en m_Configuracion el valor del 
      'control txtTexto

      Dim selectedTab As String = Me.TabGroup.SelectedTab.Name
      Select Case selectedTab
        Case TabKeys.Name
          m_Configuracion.TipoIndividual = Modo.Teclado
        Case TabDragonCommands.Name
          m_Configuracion.TipoIndividual = Modo.Comandos
        Case TabTranscription.Name
          m_Configuracion.TipoIndividual = Modo.Transcripcion
        Case TabManual.Name
          m_Configuracion.TipoIndividual = Modo.Manual
        Case TabDragonHotKeys.Name
          m_Configuracion.TipoIndividual = Modo.DragonHotKey
          Dim c As ModoFuncionesDragonHotKeys = CType(Me.cmdFuncionesDragonHotKeys.SelectedItem, ModoFuncionesDragonHotKeys)
          m_Configuracion.ConfDragonHotKey = New ConfiguracionDragonHotKey(c)
        Case TabText.Name
          m_Configuracion.TipoIndividual = Modo.Texto
          Dim tx As String = ""
          For i As Integer = 0 To txtEntradaTexto.Lines.Count - 1
            tx &= txtEntradaTexto.Lines(i)
            If i < txtEntradaTexto.Lines.Count - 1 Then
              tx &= vbCr
            End If
          Next
          m_Configuracion.ConfTexto = New ConfiguracionTexto(txtEntradaTexto.Text, chkSimKey.Checked)

          ' tx is only used for this length check. Lines are joined with vbCr, so the message
          ' appears only when the whole text is a single character; the stored text is
          ' txtEntradaTexto.Text.
          If tx.Length = 1 Then
            MessageBox.Show(My.Resources.textoBoilerplateText, Me.TabText.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
          End If

        Case TabScript.Name
          m_Configuracion.TipoIndividual = Modo.Script
          m_Configuracion.ConfScript = New ConfiguracionScript(m_ListaScript)

        Case TabApplication.Name
          m_Configuracion.TipoIndividual = Modo.LanzarAplicacion

          m_Configuracion.ConfLanzarAplicacion = _
              New ConfiguracionLanzarAplicacion("", txtRutaEjecutable.Text, txtArguments.Text, rbEjecutable.Checked, cmbExecMode.SelectedIndex)
        Case TabWindows.Name
          m_Configuracion.TipoIndividual = Modo.Windows
          Dim c As ModoWindows = CType(Me.cmbElegirAccionWindows.SelectedItem, ModoWindows)
          m_Configuracion.ConfWindows = New ConfiguracionWindows(c)
        Case TabAdvanced.Name
          m_Configuracion.TipoIndividual = Modo.Avanzado
          m_Configuracion.ConfAvanzada = New ConfiguracionAvanzada(Me.m_ArrayPressRelease(0), Me.m_ArrayPressRelease(1))
      End Select


      ' Reached only if no exception occurred. Setting DialogResult closes the modal dialog, so on
      ' an error it stays open.
      Me.DialogResult = System.Windows.Forms.DialogResult.OK

    Catch ex As Exception
      LogFile.CLogFile.addError(ex)

    End Try

  End Sub

#End Region
#Region "Cambio de los ComboBox"
  'Transcrición
  Private m_IgnorarCambioCmbTranscripcion As Boolean = False
  Private Sub cmbTranscription_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTranscription.SelectedIndexChanged
    Try

      If m_IgnorarCambioCmbTranscripcion = False Then

        m_Configuracion.ConfTranscripcion.Funcion = CType(Me.cmbTranscription.SelectedIndex, ModoTranscripcion)
        ' Correction fields are set per pedal: left gives 0 and 0, centre 1 and 3, right 2 and 1.
        ' If no pedal radio is checked, they keep their previous values.
        If rbtIzquierdo.Checked Then
          m_Configuracion.ConfTranscripcion.FuncionCorreccionRapida = 0
          m_Configuracion.ConfTranscripcion.FuncionCuadroDeletreo = 0
        ElseIf rbtCentral.Checked Then
          m_Configuracion.ConfTranscripcion.FuncionCorreccionRapida = 1
          m_Configuracion.ConfTranscripcion.FuncionCuadroDeletreo = 3
        ElseIf rbtDerecho.Checked Then
          m_Configuracion.ConfTranscripcion.FuncionCorreccionRapida = 2
          m_Configuracion.ConfTranscripcion.FuncionCuadroDeletreo = 1
        End If
      End If


      Try
        ' The description and word-count visibility update even while changes are being ignored,
        ' so they always match the shown item.
        lblDescripcionTranscripcion.Text = ResourceEnumConverter.ConvertToString(m_Configuracion.ConfTranscripcion.Funcion, True)
        ' The word-count controls are shown only for the two sequence functions that use
        ' m_NumeroPalabras.
        If m_Configuracion.ConfTranscripcion.Funcion = ConfiguracionTeclas.ModoTranscripcion.Reproducir_RetrocecerXPalabras Or m_Configuracion.ConfTranscripcion.Funcion = ConfiguracionTeclas.ModoTranscripcion.Rebobinar_Reproducir Then
          Me.lblNumeroPalabras.Visible = True
          Me.cmbNumeroPalabras.Visible = True
        Else
          Me.lblNumeroPalabras.Visible = False
          Me.cmbNumeroPalabras.Visible = False
        End If
      Catch ex As Exception
        txtDescripcionComando.Text = ""
      End Try

    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

  'Manual Casado
  Private m_IgnorarCambioCmbManual As Boolean = False
  Private Sub cmbManual_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbManual.SelectedIndexChanged
    Try
      If m_IgnorarCambioCmbManual = False Then

        m_Configuracion.ConfTranscripcionManual.TranscripcionManual = CType(cmbManual.SelectedIndex, ModoManual)

      End If


    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub


  'DragonHotKeys
  Private m_IgnorarCambioCmbDragonHotKey As Boolean = False
  Private Sub cmdFuncionesDragonHotKeys_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFuncionesDragonHotKeys.SelectedIndexChanged
    Try
      'Cargar los valores en el Objeto Configuracion
      If m_IgnorarCambioCmbDragonHotKey = False Then

        m_Configuracion.ConfDragonHotKey.DragonHotKey = CType(cmdFuncionesDragonHotKeys.SelectedIndex, ModoFuncionesDragonHotKeys)

      End If

    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

  'Windows
  Private m_IgnorarCambioCmbWindows As Boolean = False
  Private Sub cmbElegirAccionWindows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbElegirAccionWindows.SelectedIndexChanged
    Try
      If m_IgnorarCambioCmbWindows = False Then

        ' ConfWindows can be Nothing in a stored configuration (see iniciar), so it is created on
        ' first use.
        If m_Configuracion.ConfWindows Is Nothing Then
          m_Configuracion.ConfWindows = New ConfiguracionWindows()
        End If
        m_Configuracion.ConfWindows.WindowsAction = CType(cmbElegirAccionWindows.SelectedIndex, ModoWindows)

      End If

    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

#End Region

#Region "Pulsaciones Normales"

  Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
    Try
      'Vamos a modificar el frmElegirTecla
      Dim frmTecla As OurKeysLibrary.frmElegirTecla

      ' Used as is when no pedal radio is checked; otherwise it is replaced below by a version
      ' with the pedal's icon and title.
      frmTecla = New frmElegirTecla(m_Configuracion.ConfTeclaSimple.Pulsada, Nothing)

      Select Case True

        Case rbtIzquierdo.Checked

          frmTecla = _
              New frmElegirTecla(My.Resources.IconPIzquierdo, My.Resources.emulacion & " - " & My.Resources.pedalIzquierdo, m_Configuracion.ConfTeclaSimple.Pulsada, Nothing)

        Case rbtCentral.Checked
          frmTecla = _
              New frmElegirTecla(My.Resources.IconPCentral, My.Resources.emulacion & " - " & My.Resources.pedalCentral, m_Configuracion.ConfTeclaSimple.Pulsada, Nothing)

        Case rbtDerecho.Checked
          frmTecla = _
        New frmElegirTecla(My.Resources.IconPDerecho, My.Resources.emulacion & " - " & My.Resources.pedalDerecho, m_Configuracion.ConfTeclaSimple.Pulsada, Nothing)
      End Select


      ' Uses the button caption without its trailing "..." as the title.
      frmTecla.Text = Me.btnChange.Text.Replace("...", "")
      If frmTecla.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
        m_Key = frmTecla.Tecla
        ' Stored immediately in the pedal's configuration, which reaches the caller only through
        ' ListaConfiguracion after OK.
        m_Configuracion.ConfTeclaSimple.Pulsada = m_Key
        txtTeclas.Text = OurKeysLibrary.OurKey.getKeyToString(m_Key)
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

  Private Sub chkPulsacionLarga_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPulsacionLarga.CheckedChanged
    Try
      m_Configuracion.ConfTeclaSimple.PulsacionLarga = chkPulsacionLarga.Checked
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

#End Region

#Region "Comandos de Dragon"
  Private m_CultureDragon As System.Globalization.CultureInfo

  Private Sub txtComandoPersonalizado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComandoPersonalizado.GotFocus
    Try
      txtComandoPersonalizado.Font = New Font(txtComandoPersonalizado.Font, FontStyle.Regular)
      ' Clears the placeholder on focus so typing starts empty. A command text equal to the
      ' placeholder would also be cleared.
      If txtComandoPersonalizado.Text = My.Resources.comandoPersonalizado Then
        txtComandoPersonalizado.Text = ""
      End If

    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try
  End Sub

  Private Sub txtComandoPersonalizado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComandoPersonalizado.TextChanged
    Try
      Dim selectedItem As ComandoDragon
      Dim lec As New LocalizedEnumConverter(GetType(ComandoDragon))

      ' The combo shows localized enum names, so the selected command is recovered through the
      ' localized converter. This runs on every keystroke.
      selectedItem = CType(lec.ConvertFromString(Me.cmbElegirComando.Text), ComandoDragon)

      m_Configuracion.ConfTeclaComandos.Comando = selectedItem
      m_Configuracion.ConfTeclaComandos.ComandoPersonalizado = Me.txtComandoPersonalizado.Text

    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try

  End Sub

  Private m_IgnorarCambioCmbElegirComando As Boolean = False
  Private Sub cmbElegirComando_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbElegirComando.SelectedIndexChanged
    Try
      If m_IgnorarCambioCmbElegirComando = False Then

        Dim selectedItem As ComandoDragon
        Dim lec As New LocalizedEnumConverter(GetType(ComandoDragon))

        selectedItem = CType(lec.ConvertFromString(Me.cmbElegirComando.Text), ComandoDragon)

        txtDescripcionComando.Text = ResourceEnumConverter.ConvertToString(selectedItem, True)

        If selectedItem = ComandoDragon.Personalizado Then
          txtComandoPersonalizado.ReadOnly = False
          'Ponemos un mensaje de aviso
          txtComandoPersonalizado.Text = My.Resources.comandoPersonalizado
          txtComandoPersonalizado.Font = New Font(txtComandoPersonalizado.Font, FontStyle.Italic)

        Else
          txtComandoPersonalizado.ReadOnly = True
          txtComandoPersonalizado.Text = ResourceEnumConverter.ConvertToString(selectedItem, m_CultureDragon)
          txtComandoPersonalizado.Font = New Font(txtComandoPersonalizado.Font, FontStyle.Regular)
        End If

      Else

        ' While changes are ignored, only the edit permission for the custom command is updated.
        ' The text is left as loaded.
        If cmbElegirComando.SelectedIndex = ComandoDragon.Personalizado Then
          txtComandoPersonalizado.ReadOnly = False
        End If
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

#End Region
#Region "Configuración de los gBox: miGroupBox y advancedOptions"

  Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblTeclaAsociadaDerecha.LinkClicked, lblTeclaAsociadaIzquierda.LinkClicked, lblTeclaAsociadaCentral.LinkClicked
    Try

      'Obtenemos el objeto ConfiguracionTecla correspondiente al pedal al que le hemos pulsado
      'Primero sacamos cuál es la que queremos sobrescribir
      'Segundo, pedimos con la nueva tecla memorizamos la tecla elegida en la configuración
      'Tercero, asignamos técla

      Dim confPedal As ConfiguracionTecla = m_ListaConfiguracion(0)
      Dim label As LinkLabel = CType(sender, LinkLabel)
      Select Case label.Name
        Case lblTeclaAsociadaIzquierda.Name
          confPedal = m_ListaConfiguracion(0)
        Case lblTeclaAsociadaCentral.Name
          confPedal = m_ListaConfiguracion(1)
        Case lblTeclaAsociadaDerecha.Name
          confPedal = m_ListaConfiguracion(2)
      End Select

      'Guardamos las teclas originales en listaTeclasOriginales
      Dim listaTeclasOriginales As New List(Of Keys)
      ' Snapshot of the hooked keys, taken before they are all removed so they can be restored
      ' below.
      For Each item As Keys In m_gkh.HookedKeys
        listaTeclasOriginales.Add(item)
      Next

      'Para que los cambios de tecla que se hagan no afecten al programa,
      'quitamos todas las teclas que tenemos en la lista.
      m_gkh.HookedKeys.RemoveAll(AddressOf QuitarTodos)

      'Pedimos permiso interactuando con el usuario

      'Asignamos la tecla acutal (anterior a cualquier modificación a la que pudiera sobreescribir la nueva
      Dim TeclaOriginal As Keys = confPedal.TeclaAsociada
      ' On Cancel this stays equal to TeclaOriginal, and the loop below restores the hook list
      ' unchanged.
      Dim TeclaSeleccionada As Keys = TeclaOriginal

      'Pedimos la nueva tecla a la que asignarle la configuración
      'Pasamos como parámetro la tecla actual
      Dim frmElegirTecla As New OurKeysLibrary.frmElegirTecla(My.Resources.QuickTypist_icono, My.Resources.teclasDeFuncion, TeclaOriginal, listaTeclasOriginales)

      Dim dr As DialogResult = frmElegirTecla.ShowDialog(Me)

      'Posteriormente, si ha dado a OK, llamamos a la función SOBREESCRIBIR:
      '   Sobreescribir asigna las teclas a partir de la tecla Original y asigna la tecla nueva a la configuración
      '
      If (dr = System.Windows.Forms.DialogResult.OK) Then
        TeclaSeleccionada = frmElegirTecla.Tecla

        'Sobreescribimos la tecla
        confPedal.TeclaAsociada = TeclaSeleccionada
        'Modificamos la etiqueta del elemento
        label.Text = "{" & OurKey.getKeyToString(TeclaSeleccionada) & "}"

      End If


      'Por último, tenemos que asignar a las teclas de la GlobalHook usando la lista Original

      For Each item As Keys In listaTeclasOriginales
        ' Every occurrence of the old key is replaced by the chosen one. The hook list changes
        ' immediately, whatever this dialog's final result.
        If item = TeclaOriginal Then
          m_gkh.HookedKeys.Add(TeclaSeleccionada)
        Else
          m_gkh.HookedKeys.Add(item)
        End If
      Next

    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Predicate that matches every key, so RemoveAll empties the list.
  ''' </summary>
  Private Shared Function QuitarTodos(ByVal elemento As Keys) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' CInt expects the combo text to be a number.
  ''' </summary>
  Private Sub cmbNumeroPalabras_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNumeroPalabras.SelectedValueChanged
    Try
      Me.m_NumeroPalabras = CInt(cmbNumeroPalabras.Text)
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub
#End Region

#Region "dgvScripts"

  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
    Try
      'Añadimos un nuevo elemento a la lista
      m_ListaScript.Add(New ConfiguracionTecla())
      'Llamamos a la función modificarScript con el valor pedal
      modificarScript(m_ListaScript.Count - 1, True)
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try


  End Sub

  ''' <summary>
  ''' Parte el proceso de modificación de un script. Levanta independientemente el tipo
  ''' de botón y formulario a llamar.
  ''' </summary>
  ''' <param name="pedal">Integer que representa el pedal</param>
  ''' <remarks></remarks>
  Private Sub modificarScript(ByVal pedal As Integer, ByVal Optional bNuevo As Boolean = False)
    Try

      Dim drfinal As DialogResult = Windows.Forms.DialogResult.Cancel

      'En el caso del botón wait, el tipo de diálogo
      'es totalmente diferente al resto
      If Me.m_ListaScript(pedal).TipoIndividual = Modo.Wait Then
        ' Wait steps are edited in place with their own dialog, not with a nested frmElegirTeclas.
        Dim fw As New frmWait(m_ListaScript(pedal).ConfWait.Tiempo)
        drfinal = fw.ShowDialog(Me)

        If drfinal = Windows.Forms.DialogResult.OK Then
          Dim nuevoTiempo As Double = fw.Tiempo
          Me.m_ListaScript(pedal).ConfWait.Tiempo = nuevoTiempo
        ElseIf bNuevo Then
          Me.m_ListaScript.RemoveAt(pedal)
        End If

      Else

        ' The list index is passed as the pedal number. The sub-dialog uses it as the index into
        ' its own copy of m_ListaScript.
        Dim frmElegirTeclaScript As New frmElegirTeclas(CType(pedal, Pedales), Me.m_ListaScript, Modo.Script, Nothing, m_CultureDragon, My.Settings.NumeroPalabras)

        frmElegirTeclaScript.Text = Me.TabScript.Text

        drfinal = frmElegirTeclaScript.ShowDialog(Me)

        If drfinal = Windows.Forms.DialogResult.OK Then
          ' On OK the list is replaced by the sub-dialog's copies, so m_ListaScript no longer
          ' refers to ConfScript's list.
          m_ListaScript = frmElegirTeclaScript.ListaConfiguracion

        Else
          'Si cancelamos la ventana hay que mirar primero, si es un nuevoElemento
          'o para modificar
          'Si es nuevoElemento x y lo cancela, tendremos que borrarlo
          If (Me.m_ListaScript.Count > 0) And (bNuevo = True) _
              Then
            ' A new item is always the last one, so it is removed from the end.
            Me.m_ListaScript.RemoveAt(m_ListaScript.Count - 1)
          End If
        End If
      End If

      'Si ha dado al botón OK
      If drfinal = Windows.Forms.DialogResult.OK Then
        rellenarDataGridView()
      End If

    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try
  End Sub

  Private Sub dgvScriptAcciones_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvScriptAcciones.CellMouseDoubleClick
    Try
      modificarScript(e.RowIndex, False)

    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

  'Si cambiamos de fila, tenemos que deshabilitar los botones de mods hacia arriba o abajo
  Private Sub dgvScriptAcciones_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvScriptAcciones.SelectionChanged
    Try
      habilitarBotones()
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

  Private Sub habilitarBotones()
    If Me.dgvScriptAcciones.Rows.Count > 0 Then
      changeStatusButtons(True)
    Else
      changeStatusButtons(False)
    End If
  End Sub

  Public Sub changeStatusButtons(ByVal bEnabled As Boolean)
    Try
      ' bEnabled only governs Delete All. The other buttons follow the current selection: Up is
      ' off at the first row and Down at the last.
      btnDelete.Enabled = Me.dgvScriptAcciones.SelectedRows.Count > 0
      btnDeleteAll.Enabled = bEnabled

      btnArriba.Enabled = (Me.dgvScriptAcciones.SelectedRows.Count = 1 AndAlso Me.dgvScriptAcciones.SelectedRows(0).Index > 0)
      btnAbajo.Enabled = (Me.dgvScriptAcciones.SelectedRows.Count = 1 AndAlso Me.dgvScriptAcciones.SelectedRows(0).Index < Me.dgvScriptAcciones.Rows.Count - 1)
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try
  End Sub

  Private Sub btnArriba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArriba.Click
    Try

      If Me.dgvScriptAcciones.SelectedRows.Count = 1 Then
        Dim fila As DataGridViewRow = Me.dgvScriptAcciones.SelectedRows(0)
        If fila.Index > 0 Then
          'Swap del objeto Accion-Pedal DataGridView
          Dim tmp As String
          For k As Integer = 0 To fila.Cells.Count - 1
            tmp = CType(dgvScriptAcciones.Rows(fila.Index - 1).Cells(k).Value, String)
            dgvScriptAcciones.Rows.Item(fila.Index - 1).Cells(k).Value = dgvScriptAcciones.Rows.Item(fila.Index).Cells(k).Value
            dgvScriptAcciones.Rows.Item(fila.Index).Cells(k).Value = tmp
          Next
          'swap del ConfigTecla
          Dim tmpConfTecla As ConfiguracionTecla
          tmpConfTecla = m_ListaScript.Item(fila.Index)
          m_ListaScript.Insert(fila.Index - 1, tmpConfTecla)
          ' Worked example for moving an entry up: list [A,B,C] with row 1 selected. Insert B at 0
          ' gives [B,A,B,C], and RemoveAt(2) drops the old B, giving [B,A,C]. Only cell values are
          ' swapped, not row objects, so fila.Index stays the same throughout.
          m_ListaScript.RemoveAt(fila.Index + 1)

          'Tenemos que desseleccionar todo lo seleccionado y seleccionar el nuevo
          'Simulamos el "deseleccionar todo"
          dgvScriptAcciones.ClearSelection()
          dgvScriptAcciones.Rows.Item(fila.Index - 1).Selected = True
        End If
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try


  End Sub

  Private Sub btnAbajo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbajo.Click
    Try

      If Me.dgvScriptAcciones.SelectedRows.Count = 1 Then
        Dim fila As DataGridViewRow = Me.dgvScriptAcciones.SelectedRows(0)
        If fila.Index < Me.dgvScriptAcciones.Rows.Count - 1 Then
          'Swap del objeto Accion-Pedal DataGridView
          Dim tmp As String
          For k As Integer = 0 To fila.Cells.Count - 1
            tmp = CType(dgvScriptAcciones.Rows.Item(fila.Index + 1).Cells(k).Value, String)
            dgvScriptAcciones.Rows.Item(fila.Index + 1).Cells(k).Value = dgvScriptAcciones.Rows.Item(fila.Index).Cells(k).Value
            dgvScriptAcciones.Rows.Item(fila.Index).Cells(k).Value = tmp
          Next
          'swap del ConfigTecla
          Dim tmpConfTecla As ConfiguracionTecla
          tmpConfTecla = m_ListaScript.Item(fila.Index)
          m_ListaScript.RemoveAt(fila.Index)
          ' Worked example for moving an entry down: list [A,B,C] with row 1 selected. RemoveAt(1)
          ' gives [A,C], and Insert at 2 gives [A,C,B]. Removing first keeps the insert index
          ' valid even when the entry moves to the last position.
          m_ListaScript.Insert(fila.Index + 1, tmpConfTecla)

          'Tenemos que desseleccionar todo lo seleccionado y seleccionar el nuevo
          'Simulamos el "deseleccionar todo"
          dgvScriptAcciones.ClearSelection()
          dgvScriptAcciones.Rows.Item(fila.Index + 1).Selected = True
        End If
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try


  End Sub

  Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAll.Click
    Try
      Dim dr As DialogResult = _
          MessageBox.Show(My.Resources.eliminarElementosLista, My.Resources.eliminarElementosListaTitulo, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)
      If dr = Windows.Forms.DialogResult.Yes Then
        Me.m_ListaScript.Clear()
        'Actualizamos el dataGridView
        dgvScriptAcciones.Rows.Clear()
        changeStatusButtons(False)
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

  Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
    Try
      Dim dr As DialogResult = _
                        MessageBox.Show(My.Resources.eliminarElementosSeleccionadosLista, My.Resources.eliminarElementosSeleccionadosListaTitulo, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)

      If dr = Windows.Forms.DialogResult.Yes Then
        'Si hay alguna selección, o mejor, el foco esta sobre el área de  selección de las celdas
        'Eliminamos cada elemento

        'Iremos eliminando uno a uno
        For Each row As DataGridViewRow In dgvScriptAcciones.SelectedRows
          'Borramos cada uno no en función del índice sino del valor de la fila
          '  Posteriormente borramos la fila del DataGridView
          Try

            ' Removes the list entry before the grid row, while row.Index still points at the
            ' matching list position.
            m_ListaScript.RemoveAt(row.Index)
            dgvScriptAcciones.Rows.Remove(row)
          Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
          End Try
        Next

        dgvScriptAcciones.ClearSelection()

        'Si Selección es 0 desativamos los botones de borrado, arriba, abajo y borrar todo
        'El de Add no, para el de borrar todo comprobamos que hay alguna fila
        habilitarBotones()
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex)
    End Try

  End Sub

  Private Sub btnBuscarApli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarApli.Click

    Try

      'Definimos variables para controlar el caso de que sea un ejecutable
      '   solo en cuyo caso definiremos este oFD, o un archivo cualquiera, 
      '   en cuaso de que sea OpenFile.
      '   En otro asso, definiremos un openFileDialog

      Dim openFile As OpenFileDialog = Nothing
      Dim openFolder As FolderBrowserDialog = Nothing

      If rbEjecutable.Checked = True Then
        openFile = New OpenFileDialog
        openFile.Multiselect = False
        ' Root of the system drive. For example, "C:\Windows\system32" gives "C:\".
        openFile.InitialDirectory = IO.Path.GetPathRoot(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & IO.Path.DirectorySeparatorChar)

        openFile.Filter = My.Resources.FiltroAperturaExec

      ElseIf rbCarpeta.Checked = True Then
        openFolder = New FolderBrowserDialog
        openFolder.SelectedPath = IO.Path.GetPathRoot(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & IO.Path.DirectorySeparatorChar)

      ElseIf rbOther.Checked = True Then
        'Estamos buscando un archivo que no sea un ejecutable
        openFile = New OpenFileDialog
        openFile.Multiselect = False
        openFile.InitialDirectory = IO.Path.GetPathRoot(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & IO.Path.DirectorySeparatorChar)
        openFile.Filter = My.Resources.FiltroAperturaDocs
        ' FilterIndex is 1-based, so this preselects the sixth filter pair in FiltroAperturaDocs.
        openFile.FilterIndex = 6

      End If

      'Variables para tener devuelto el nombre de la aplicación

      Dim dr As DialogResult
      Dim pathName As String = ""

      If openFile IsNot Nothing Then
        dr = openFile.ShowDialog(Me)
        pathName = openFile.FileName
      ElseIf openFolder IsNot Nothing Then
        dr = openFolder.ShowDialog(Me)
        pathName = openFolder.SelectedPath
      End If

      ' If no radio is checked, no dialog opens, dr keeps its default value, and the path is left
      ' unchanged.
      If dr = Windows.Forms.DialogResult.OK Then
        Me.txtRutaEjecutable.Text = pathName
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try

  End Sub

  Private Sub rbEjecutable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbEjecutable.CheckedChanged

    Try
      ' Arguments are only editable for executables.
      Me.txtArguments.Enabled = Me.rbEjecutable.Checked
    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try
  End Sub

  Private Sub btnWait_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWait.Click
    Try
      'Añadimos un nuevo elemento a la lista
      m_ListaScript.Add(New ConfiguracionTecla(New ConfiguracionWait()))
      'Llamamos a la función modificarScript con el valor pedal
      modificarScript(m_ListaScript.Count - 1, True)
    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try

  End Sub

  Private Sub TabGroup_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabGroup.Selected
    Try

      If ((m_CultureDragon Is Nothing) And (e.TabPage.Name = TabDragonCommands.Name Or e.TabPage.Name = TabDragonHotKeys.Name Or e.TabPage.Name = TabTranscription.Name)) Then
        btnAceptar.Enabled = False
      Else
        btnAceptar.Enabled = True
      End If
    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try

  End Sub

#End Region

#Region "Configuración de SendInput"

  Private m_ArrayPressRelease As List(Of ConfiguracionTecla)

  'PressCode

  Private Sub btnPress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPress.Click
    Try
      modificarAccionesAvanzadas(0)
    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try

  End Sub


  'ReleaseCode
  Private Sub btnRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRelease.Click
    Try
      modificarAccionesAvanzadas(1)
    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try

  End Sub


  Private Sub modificarAccionesAvanzadas(ByVal i As Integer)
    Try

      Dim drfinal As DialogResult = Windows.Forms.DialogResult.Cancel


      Dim listaAvanzada As List(Of ConfiguracionTecla) = New List(Of ConfiguracionTecla)

      ' Both press and release decide between a blank entry and the stored one by checking
      ' PressTecla.
      If m_Configuracion.ConfAvanzada.PressTecla Is Nothing Then
        listaAvanzada.Add(New ConfiguracionTecla)
      Else
        listaAvanzada.Add(Me.m_ArrayPressRelease(i))
      End If


      ' Opened in Modo.Avanzado with a one-entry list, so pedal 0 is that entry and the Advanced
      ' page is hidden.
      Dim frmElegirTeclaAvanzado As New frmElegirTeclas(0, listaAvanzada, Modo.Avanzado, Nothing, m_CultureDragon, My.Settings.NumeroPalabras)

      frmElegirTeclaAvanzado.Text = Me.TabAdvanced.Text

      drfinal = frmElegirTeclaAvanzado.ShowDialog(Me)

      If drfinal = Windows.Forms.DialogResult.OK Then
        m_ArrayPressRelease(i) = frmElegirTeclaAvanzado.ListaConfiguracion(0)
        ' The text box is refreshed only when the returned entry has a press action. The result is
        ' stored in m_ArrayPressRelease either way, and btnAceptar saves it from there.
        If i = 0 AndAlso m_ArrayPressRelease(0).ConfAvanzada.PressTecla IsNot Nothing Then
          Me.tbPress.Text = m_ArrayPressRelease(0).ToString
        End If
        If i = 1 AndAlso m_ArrayPressRelease(1).ConfAvanzada.PressTecla IsNot Nothing Then
          Me.tbRelease.Text = m_ArrayPressRelease(1).ToString
        End If
      End If

    Catch ex As Exception
      LogFile.CLogFile.addError(ex.ToString)
    End Try
  End Sub
#End Region
End Class
