''' <summary>
''' Variables que comparte el programa y el aviso en la bandeja.
''' </summary>
Module Variables
    ' El archivo de configuración está junto al programa.
    Public dirini As String = My.Application.Info.DirectoryPath + "\EnvioDTE.ini"

    Public servidor As String
    Public imp_doc_elec As String
    Public ubic_archivo As String
    Public el_intervalo As Integer
    Public las_copias As Integer
    Public el_ambiente As Integer
    Public el_formato As Integer
    Public la_oficinares As Integer
    Public el_rutf As Integer
    Public el_dvf As String
    Public la_fechares As String
    Public el_numerores As String

    ''' <summary>
    ''' Muestra un globo en el ícono de bandeja del formulario durante los segundos indicados.
    ''' </summary>
    Public Sub Mensaje_Balloon(ByVal formulario As EnvioDTE, ByVal titulo As String, ByVal texto As String, ByVal segundos As Integer, ByVal icono As ToolTipIcon)
        formulario.NotifyIcon1.BalloonTipTitle = titulo
        formulario.NotifyIcon1.BalloonTipText = texto
        formulario.NotifyIcon1.BalloonTipIcon = icono
        formulario.NotifyIcon1.ShowBalloonTip(segundos * 1000)
    End Sub
End Module
