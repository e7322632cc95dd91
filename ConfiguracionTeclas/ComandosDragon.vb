' Two enumerations of Dragon command identifiers, each using LocalizedEnumConverter as its
' TypeConverter, so TypeDescriptor-based conversion of their values goes through that converter.
Imports System.ComponentModel
Imports Localization
Imports OurKeysLibrary

#Region "Comandos DragonNaturallySpeaking"
<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ComandoDragon
    ''' <summary>
    ''' Members have no explicit values, so each is numbered by position from 0 (Personalizado = 0,
    ''' MayusculasTodasOff = 1); inserting or reordering members renumbers every later one.
    ''' </summary>
    Personalizado
    MayusculasTodasOff
    MayusculasTodasOnOff
    EsoMayusculaInicial
    MayusculasOff
    MayusculasOnOff
    CorregirEso
    EsoTodasMayusculas
    PonerEsoNegrita
    PonerEsoCursiva
    EsoFuenteNormal
    PonerEsoSubrayado
    ADormir
    CampoSiguiente
    NumerosOff
    NumerosOnOff
    ReproducirEso
    CampoAnterior
    TacharEso
    MarcarEso
    DeletrearOnOff
    DeletrearOff
    Deletrear
    DictactionBoxTransfer
    EsoSubrayado
    AnularSeleccion
    ATrabajar
    deshacer
    IniciarTranscripción
    FinalizarTranscripción
    RetrocederCorreccion
    AvanzarCorreccion
    Intro
    Escape
    Dictar
    Detener
    NextMicrophone
    StopVoice
End Enum

<TypeConverter(GetType(LocalizedEnumConverter))> _
Public Enum ComandoDragonNoListados
    CapsOn
    CapsOff
    AllCapsOn
    AllCapsOff
End Enum
#End Region
