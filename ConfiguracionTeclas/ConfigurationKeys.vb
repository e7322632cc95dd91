' Enumerations naming the pedals, the operating modes and the actions available in each mode, plus
' view layouts and Windows shortcut actions; all but Pedales use LocalizedEnumConverter for
' TypeDescriptor-based conversion. Apart from Pedales, members take implicit values counted from 0
' by position, so their order fixes their numbers.
Imports System.ComponentModel

#Region "Enums"
''' <summary>
''' Values are distinct powers of two, so each pedal owns one bit and several fit in one value:
''' Izquierdo Or Derecho = 1 + 4 = 5, and (v And Central) = Central tests a single pedal.
''' </summary>
Public Enum Pedales
    Izquierdo = 1
    Central = 2
    Derecho = 4
End Enum

<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ModoManual
    PlayerPlayPause
    PlayerStop
    PlayerInicio
    PlayerFin
    PlayerRetroceso
    PlayerAvance
    PlayerPlayPresionado
    PlayerSubirVelocidad
    PlayerBajarVelocidad
    PlayerAbrirDictado
End Enum

<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ModoTranscripcionCuadroDeletreo
    ReproducirEso
    IrAbajo
    IrArriba
    Cerrar
    CerrarDeseleccionar
    Aceptar
End Enum


<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ModoTranscripcionCorreccionRapida
    ''' <summary>
    ''' ReproducirEso, IrAbajo, IrArriba, Cerrar and Aceptar also exist in
    ''' ModoTranscripcionCuadroDeletreo but with other numbers (IrAbajo is 2 here and 1 there), so
    ''' the two enums cannot be converted into each other by value.
    ''' </summary>
    ReproducirEso
    AbrirCuadroDeletreo
    IrAbajo
    IrArriba
    IrDerecha
    IrIzquierda
    Cerrar
    Aceptar
    AbrirMenu
End Enum

<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ModoTranscripcion
    Correccion
    MoverDerecha
    MoverIzquierda
    Reproducir
    SoloReproducirRapido
    ReproducirSeleccion
    Reproducir_PararReproduccion
    ReproducirRapido_PararReproduccion
    Reproducir_RetrocecerXPalabras
    Rebobinar_Reproducir
    PararReproduccion
    SeleccionarAdelante
    SeleccionarAtras
    CorrectionAdelante
    CorrectionAtras
    MostrarSugerencias
    pulsar_3_veces
    Gestion_Ventanas
    cambiar_autoscroll
    dictar_direccion
    pulsar_Lateral
    reconocimiento_micro_toggle
    Yes_No
End Enum

''' <summary>
''' Modo and ModoVista are the only enums here marked Serializable; by position, Transcripcion = 0
''' and Arpegiador = 21.
''' </summary>
<Serializable()> _
<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum Modo
    Transcripcion
    Teclado
    DragonHotKey
    Comandos
    Personalizado
    Manual
    Espera
    CorreccionRapida
    CuadroDeletreo
    Texto
    Script
    LanzarAplicacion
    Wait
    Windows
    Avanzado
    Inicialization
    Mouse
    Macro
    Sonidos
    Accion_Compuesta
    Deshabilitada
    Arpegiador
End Enum

<Serializable()> _
<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ModoVista
    SoloIcono
    Flotante
    Sigueme
    AcopladaArriba
    AcopladaAbajo
    Reducida
End Enum

<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ModoFuncionesDragonHotKeys
    VentanaDictado
    Correction
    MenuDragonBar
    ReproducirRapido
    ImponerComandos
    ImponerDictado
    MicOnOff
    MicOnSleep
    CampoSiguiente
    Reproducir
    PresionarParaHablar
    Cursor
End Enum

<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ModoWindows
    ClearDesktop
    MaximizeActiveWindow
    OpenCalculator
    OpenControlPanel
    OpenDevicesAndPrinters
    OpenPowerOptions
    OpenTaskManager
    OpenWindowsExplorer
    RestoreWindow
    SwitchNextWindow
    SwitchPreviousWindow
End Enum

#End Region
