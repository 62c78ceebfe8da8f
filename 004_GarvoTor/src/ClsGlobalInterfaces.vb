''' <summary>
''' Declares the two contracts shared by the host program and its plug-in assemblies. A plug-in
''' class implements IPlugin so the host can name it, initialise it with folder paths and lists,
''' exchange forms with it and send it string commands. IHost is the channel through which a plug-in
''' sends feedback text back.
''' </summary>
Public Class ClsGlobalInterfaces

    Public Interface IPlugin

        ReadOnly Property Name() As String

        Sub Initialize(ByVal Host As IHost)

        Function InizializzaPlugin(ByVal PercorsoGlobalpass As String, ByVal PercorsoPlugINSpass As String, ByVal PercorsoPluginpass As String, ByVal PercorsoFirmwares As String, ByVal PercorsoCfgpass As String, ByVal Linguapass As String, ByVal NOMEFIRMpass As String, ByVal Superuser As String, ByVal compass As String, ByVal SaveEnable As Integer, ByVal UserNamePass As String, ByVal DirGlobalImg As String, ByVal DirGlobalDLL As String, ByVal Listaprg As FirmPlugUtil.ClsPrg, ByVal Listafrm As FirmPlugUtil.ClsFrm) As Boolean

        Function ScambioForms() As Windows.Forms.Form

        Sub ModificaForms(ByRef FrmPass As System.Windows.Forms.Form)

        Function Execute(ByVal Azione As String, ByVal Parametri As String) As Boolean

    End Interface

    Public Interface IHost
        Sub ShowFeedback(ByVal strFeedback As String)

    End Interface

End Class
