''' <summary>
''' Kind of each supported device (CDispositivoHID.TipoUSBHid). The main window picks the pedal
''' picture, the key names and the grid mode from it.
''' </summary>
Public Enum TipoUSB
    Pedal = 0
    Keyboard = 1
    JalvaRio = 2
    Generico = 3
    Infinity = 4
    NuancePowerMicII = 5
    OlympusDR1200 = 6
    SpeechMikeAirLFH3000 = 7
    Speechmike3500 = 8
    SpeechMikePro6274 = 9
    SpeechMikePro5276 = 10
    SpeechmikeClassic = 11
    BuddyElbowSwitch = 12
    BuddyStylusMic = 13
    TecladoTeclas = 14
    BuddyBarra = 15
    BuddyBarra_GamingMode = 16
    Controller = 17
    CONFIGURABLE = 18
    UsbHid = 19
End Enum
