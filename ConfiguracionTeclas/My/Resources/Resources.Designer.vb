Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ConfiguracionTeclas.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property ComandoDragon_ADormir() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_ADormir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_AnularSeleccion() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_AnularSeleccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_ATrabajar() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_ATrabajar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_BorrarEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_BorrarEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_CampoAnterior() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_CampoAnterior", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_CampoSiguiente() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_CampoSiguiente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_CorregirEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_CorregirEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_Deletrear() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_Deletrear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_DeletrearOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_DeletrearOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_DeletrearOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_DeletrearOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_DictactionBoxTransfer() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_DictactionBoxTransfer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_EsoFuenteNormal() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_EsoFuenteNormal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_EsoMayusculaInicial() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_EsoMayusculaInicial", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_EsoSubrayado() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_EsoSubrayado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_EsoTodasMayusculas() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_EsoTodasMayusculas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_MarcarEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_MarcarEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_MayusculasOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_MayusculasOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_MayusculasOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_MayusculasOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_MayusculasTodasOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_MayusculasTodasOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_MayusculasTodasOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_MayusculasTodasOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_NumerosOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_NumerosOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_NumerosOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_NumerosOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_Personalizado() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_Personalizado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_PonerEsoCursiva() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_PonerEsoCursiva", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_PonerEsoNegrita() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_PonerEsoNegrita", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_PonerEsoSubrayado() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_PonerEsoSubrayado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_ReproducirEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_ReproducirEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragon_TacharEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragon_TacharEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_ADormir() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_ADormir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_AnularSeleccion() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_AnularSeleccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_ATrabajar() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_ATrabajar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_BorrarEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_BorrarEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_CampoAnterior() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_CampoAnterior", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_CampoSiguiente() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_CampoSiguiente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_CorregirEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_CorregirEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_Deletrear() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_Deletrear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_DeletrearOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_DeletrearOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_DeletrearOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_DeletrearOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_DictactionBoxTransfer() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_DictactionBoxTransfer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_EsoFuenteNormal() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_EsoFuenteNormal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_EsoMayusculaInicial() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_EsoMayusculaInicial", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_EsoSubrayado() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_EsoSubrayado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_EsoTodasMayusculas() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_EsoTodasMayusculas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_MarcarEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_MarcarEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_MayusculasOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_MayusculasOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_MayusculasOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_MayusculasOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_MayusculasTodasOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_MayusculasTodasOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_MayusculasTodasOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_MayusculasTodasOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_NumerosOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_NumerosOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_NumerosOnOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_NumerosOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_Personalizado() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_Personalizado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_PonerEsoCursiva() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_PonerEsoCursiva", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_PonerEsoNegrita() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_PonerEsoNegrita", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_PonerEsoSubrayado() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_PonerEsoSubrayado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_ReproducirEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_ReproducirEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonDescripcion_TacharEso() As String
            Get
                Return ResourceManager.GetString("ComandoDragonDescripcion_TacharEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonNoListados_AllCapsOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonNoListados_AllCapsOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonNoListados_AllCapsOn() As String
            Get
                Return ResourceManager.GetString("ComandoDragonNoListados_AllCapsOn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonNoListados_CapsOff() As String
            Get
                Return ResourceManager.GetString("ComandoDragonNoListados_CapsOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComandoDragonNoListados_CapsOn() As String
            Get
                Return ResourceManager.GetString("ComandoDragonNoListados_CapsOn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Comandos() As String
            Get
                Return ResourceManager.GetString("Modo_Comandos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_DragonHotKey() As String
            Get
                Return ResourceManager.GetString("Modo_DragonHotKey", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Espera() As String
            Get
                Return ResourceManager.GetString("Modo_Espera", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_LanzarAplicacion() As String
            Get
                Return ResourceManager.GetString("Modo_LanzarAplicacion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Manual() As String
            Get
                Return ResourceManager.GetString("Modo_Manual", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Personalizado() As String
            Get
                Return ResourceManager.GetString("Modo_Personalizado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Script() As String
            Get
                Return ResourceManager.GetString("Modo_Script", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Teclado() As String
            Get
                Return ResourceManager.GetString("Modo_Teclado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Texto() As String
            Get
                Return ResourceManager.GetString("Modo_Texto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Transcripcion() As String
            Get
                Return ResourceManager.GetString("Modo_Transcripcion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Wait() As String
            Get
                Return ResourceManager.GetString("Modo_Wait", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modo_Windows() As String
            Get
                Return ResourceManager.GetString("Modo_Windows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_CampoSiguiente() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_CampoSiguiente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_Correction() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_Correction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_ImponerComandos() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_ImponerComandos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_ImponerDictado() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_ImponerDictado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_MenuDragonBar() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_MenuDragonBar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_MicOnOff() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_MicOnOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_MicOnSleep() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_MicOnSleep", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_PresionarParaHablar() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_PresionarParaHablar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_Reproducir() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_Reproducir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_ReproducirRapido() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_ReproducirRapido", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoFuncionesDragonHotKeys_VentanaDictado() As String
            Get
                Return ResourceManager.GetString("ModoFuncionesDragonHotKeys_VentanaDictado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerAbrirDictado() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerAbrirDictado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerAvance() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerAvance", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerBajarVelocidad() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerBajarVelocidad", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerFin() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerFin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerInicio() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerInicio", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerPlayPause() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerPlayPause", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerPlayPresionado() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerPlayPresionado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerRetroceso() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerRetroceso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerStop() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerStop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoManual_PlayerSubirVelocidad() As String
            Get
                Return ResourceManager.GetString("ModoManual_PlayerSubirVelocidad", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_Correccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_Correccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_CorrectionAdelante() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_CorrectionAdelante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_CorrectionAtras() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_CorrectionAtras", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_MoverDerecha() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_MoverDerecha", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_MoverIzquierda() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_MoverIzquierda", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_PararReproduccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_PararReproduccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_Rebobinar_Reproducir() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_Rebobinar_Reproducir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_Reproducir() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_Reproducir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_Reproducir_PararReproduccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_Reproducir_PararReproduccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_Reproducir_RetrocecerXPalabras() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_Reproducir_RetrocecerXPalabras", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_ReproducirRapido_PararReproduccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_ReproducirRapido_PararReproduccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_ReproducirSeleccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_ReproducirSeleccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_SeleccionarAdelante() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_SeleccionarAdelante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_SeleccionarAtras() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_SeleccionarAtras", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcion_SoloReproducirRapido() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcion_SoloReproducirRapido", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_AbrirCuadroDeletreo() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_AbrirCuadroDeletreo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_Aceptar() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_Aceptar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_Cerrar() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_Cerrar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_IrAbajo() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_IrAbajo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_IrArriba() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_IrArriba", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_IrDerecha() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_IrDerecha", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_IrIzquierda() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_IrIzquierda", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCorreccionRapida_ReproducirEso() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCorreccionRapida_ReproducirEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCuadroDeletreo_Aceptar() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCuadroDeletreo_Aceptar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCuadroDeletreo_Cerrar() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCuadroDeletreo_Cerrar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCuadroDeletreo_CerrarDeseleccionar() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCuadroDeletreo_CerrarDeseleccionar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCuadroDeletreo_IrAbajo() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCuadroDeletreo_IrAbajo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCuadroDeletreo_IrArriba() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCuadroDeletreo_IrArriba", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionCuadroDeletreo_ReproducirEso() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionCuadroDeletreo_ReproducirEso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_Correccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_Correccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_CorrectionAdelante() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_CorrectionAdelante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_CorrectionAtras() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_CorrectionAtras", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_MoverDerecha() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_MoverDerecha", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_MoverIzquierda() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_MoverIzquierda", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_PararReproduccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_PararReproduccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_Rebobinar_Reproducir() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_Rebobinar_Reproducir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_Reproducir() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_Reproducir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_Reproducir_PararReproduccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_Reproducir_PararReproduccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_Reproducir_RetrocecerXPalabras() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_Reproducir_RetrocecerXPalabras", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_ReproducirRapido_PararReproduccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_ReproducirRapido_PararReproduccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_ReproducirSeleccion() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_ReproducirSeleccion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_SeleccionarAdelante() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_SeleccionarAdelante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_SeleccionarAtras() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_SeleccionarAtras", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoTranscripcionDescripcion_SoloReproducirRapido() As String
            Get
                Return ResourceManager.GetString("ModoTranscripcionDescripcion_SoloReproducirRapido", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_ClearDesktop() As String
            Get
                Return ResourceManager.GetString("ModoWindows_ClearDesktop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_LogOffUserNoWait() As String
            Get
                Return ResourceManager.GetString("ModoWindows_LogOffUserNoWait", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_MaximizeActiveWindow() As String
            Get
                Return ResourceManager.GetString("ModoWindows_MaximizeActiveWindow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_OpenCalculator() As String
            Get
                Return ResourceManager.GetString("ModoWindows_OpenCalculator", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_OpenControlPanel() As String
            Get
                Return ResourceManager.GetString("ModoWindows_OpenControlPanel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_OpenDevicesAndPrinters() As String
            Get
                Return ResourceManager.GetString("ModoWindows_OpenDevicesAndPrinters", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_OpenPowerOptions() As String
            Get
                Return ResourceManager.GetString("ModoWindows_OpenPowerOptions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_OpenTaskManager() As String
            Get
                Return ResourceManager.GetString("ModoWindows_OpenTaskManager", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_OpenWindowsExplorer() As String
            Get
                Return ResourceManager.GetString("ModoWindows_OpenWindowsExplorer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_OpenWindowsStartUpConfiguration() As String
            Get
                Return ResourceManager.GetString("ModoWindows_OpenWindowsStartUpConfiguration", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_RestoreWindow() As String
            Get
                Return ResourceManager.GetString("ModoWindows_RestoreWindow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_SwitchNextWindow() As String
            Get
                Return ResourceManager.GetString("ModoWindows_SwitchNextWindow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModoWindows_SwitchPreviousWindow() As String
            Get
                Return ResourceManager.GetString("ModoWindows_SwitchPreviousWindow", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
