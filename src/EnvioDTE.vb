' Polls a folder for text files named by document code and number, and posts each one to an HTTP
' service that issues the document, driven by a WinForms timer. On load, settings are read from
' the INI file at dirini into shared module-level values such as folder, server, port, printer and
' copy count; if the file is missing, it is written with defaults instead. Each timer tick lists
' the *.txt files, keeps those whose numeric prefix is in the accepted list, and hands each name
' to GeneraDocumento. GeneraDocumento cleans the text, sends it, and deletes the file on success.
' Menu items pause or resume the timer, and suspend it around the settings dialog.
Imports System.IO
Imports System.Text
Imports System.Net

Public Class EnvioDTE
    ''' <summary>
    ''' Settings reader and writer. Its Archivo is assigned before any GrabaIni or LeeIni call in
    ''' both branches of the Load handler.
    ''' </summary>
    Dim Ini As CIniClass

    Private Sub EnvioDTE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ini = New CIniClass

        ' When the INI file is missing, this branch only writes defaults. The shared settings are
        ' not read here and Timer1 is not started here.
        If File.Exists(dirini) = False Then
            ' Utilizamos un IF para determinar si existe el archivo ini 
            ' Usamos el objeto StreamWriter que esta en el espacio de nombre System.IO 
            Ini.Archivo = dirini

            ' Creamos el archvivo 
            Dim sw As New StreamWriter(dirini, False, System.Text.Encoding.ASCII)
            ' Escribimos los datos 
            sw.WriteLine("[CONFIGURACION]")
            ' Cerramos el archdivo 
            sw.Flush()
            sw.Close()

            Ini.GrabaIni("CONFIGURACION", "SERVIDOR", "localhost")
            Ini.GrabaIni("CONFIGURACION", "IMPRESORA", "SIN IMPRESORA DEFINIDA")
            Ini.GrabaIni("CONFIGURACION", "CARPETA", My.Application.Info.DirectoryPath)
            ' INTERVALO is in seconds. The other branch multiplies it by 1000 for Timer1.
            Ini.GrabaIni("CONFIGURACION", "INTERVALO", 30)
            Ini.GrabaIni("CONFIGURACION", "COPIAS", 4)
            Ini.GrabaIni("CONFIGURACION", "AMBIENTE", 5002)
            Ini.GrabaIni("CONFIGURACION", "FORMATO", 1)
            Ini.GrabaIni("CONFIGURACION", "RUTFIRMANTE", 1)
            Ini.GrabaIni("CONFIGURACION", "DVFIRMANTE", 9)
            Ini.GrabaIni("CONFIGURACION", "OFICINARESOL", 99)
            Ini.GrabaIni("CONFIGURACION", "FECHARESOL", "01-01-1900")
            Ini.GrabaIni("CONFIGURACION", "NUMERORESOL", "999999")
        Else
            Ini.Archivo = dirini

            servidor = Ini.LeeIni("CONFIGURACION", "SERVIDOR", "c")
            imp_doc_elec = Ini.LeeIni("CONFIGURACION", "IMPRESORA", "c")
            ubic_archivo = Ini.LeeIni("CONFIGURACION", "CARPETA", "c")
            el_intervalo = Ini.LeeIni("CONFIGURACION", "INTERVALO", "0")
            las_copias = Ini.LeeIni("CONFIGURACION", "COPIAS", "0")
            el_ambiente = Ini.LeeIni("CONFIGURACION", "AMBIENTE", "0")
            el_formato = Ini.LeeIni("CONFIGURACION", "FORMATO", "0")
            la_oficinares = Ini.LeeIni("CONFIGURACION", "OFICINARESOL", "0")

            el_rutf = Ini.LeeIni("CONFIGURACION", "RUTFIRMANTE", "0")
            el_dvf = Ini.LeeIni("CONFIGURACION", "DVFIRMANTE", "c")
            la_fechares = Ini.LeeIni("CONFIGURACION", "FECHARESOL", "c")
            el_numerores = Ini.LeeIni("CONFIGURACION", "NUMERORESOL", "c")

            ' Seconds to milliseconds: 30 gives 30000. A WinForms Timer rejects an Interval of 0
            ' or less, so INTERVALO must be at least 1.
            Timer1.Interval = el_intervalo * 1000
            Timer1.Start()
            ' Tag mirrors the running state as START or STOP, and every handler here that starts
            ' or stops Timer1 sets it.
            Timer1.Tag = "START"

        End If
    End Sub

    Private Sub ConfiguraciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraciónToolStripMenuItem.Click
        ' Sending stops while the modal dialog is open, so no tick posts files during
        ' configuration.
        Timer1.Stop()
        Timer1.Tag = "STOP"
        PausarEnvíoToolStripMenuItem.Enabled = False
        ReiniciarEnvíoToolStripMenuItem.Enabled = True
        frmConfiguracion.ShowDialog()

        ' After the dialog closes, sending resumes even if it had been paused before. The interval
        ' is not re-read here, so Timer1 keeps its current Interval.
        Timer1.Start()
        Timer1.Tag = "START"
        PausarEnvíoToolStripMenuItem.Enabled = True
        ReiniciarEnvíoToolStripMenuItem.Enabled = False

    End Sub

    Private Sub PausarEnvíoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PausarEnvíoToolStripMenuItem.Click
        Timer1.Stop()
        Timer1.Tag = "STOP"
        ' Pausing and resuming each enable the other's menu item, so only the action that applies
        ' is offered.
        PausarEnvíoToolStripMenuItem.Enabled = False
        ReiniciarEnvíoToolStripMenuItem.Enabled = True
    End Sub

    Private Sub ReiniciarEnvíoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReiniciarEnvíoToolStripMenuItem.Click
        Timer1.Start()
        Timer1.Tag = "START"
        PausarEnvíoToolStripMenuItem.Enabled = True
        ReiniciarEnvíoToolStripMenuItem.Enabled = False
    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim filename As String
        Dim nro_cada_archivo As Integer
        Dim cada_archivo() As String

        ' Files are handled one after another on the UI thread inside the tick, and each
        ' GeneraDocumento call waits for its HTTP reply. Files without the .txt extension are
        ' ignored.
        cada_archivo = Directory.GetFiles(ubic_archivo, "*.txt")

        'Recorremos el arreglo.

        For Each filename In cada_archivo

            ' IndexOf > 0 needs a non-empty prefix before the underscore. A prefix that is not a
            ' number gives 0, which no Case takes.
            If Path.GetFileName(filename).IndexOf("_") > 0 Then
                Integer.TryParse(Path.GetFileName(filename).Substring(0, Path.GetFileName(filename).IndexOf("_")), nro_cada_archivo)

                Select Case nro_cada_archivo
                    ' This list must match the codes in GeneraDocumento. Files with other codes stay in
                    ' the folder untouched.
                    Case 30, 32, 35, 38, 45, 50, 55, 60, 40, 101, 102, 103, 104, 105, 106, 108, 33, 34, 39, 46, 56, 61, 52, 801, 802, 803, 804, 805, 806
                        ' Only the bare name is passed; GeneraDocumento rebuilds the full path
                        ' from ubic_archivo.
                        GeneraDocumento(Path.GetFileName(filename))
                End Select
            End If
        Next
    End Sub

    Private Sub GeneraDocumento(ByRef elarchi As String)
        Dim i As Integer
        Dim Nombre_TD As String = Nothing
        Dim fin_registro As Boolean
        Dim id_doc As Integer
        Dim respuesta2 As String

        Dim folio As Integer

        Dim archi As String

        Dim bytes As Byte()
        Dim bytesRes As Byte()
        Dim URI As String
        Dim W_request As WebClient


        archi = ubic_archivo + "\" + elarchi

        Try
            ' For "33_1234.txt" this is CInt("33") = 33. A prefix that cannot convert throws into
            ' the Catch.
            id_doc = CInt(elarchi.Substring(0, elarchi.IndexOf("_")))
            ' Names look like "<code>_<number>.txt". For "33_1234.txt", IndexOf("_") is 2 and
            ' IndexOf(".") is 7, so Substring(3, 4) gives 1234. A name without that number goes
            ' to the Catch before the file is opened.
            folio = CInt(elarchi.Substring(elarchi.IndexOf("_") + 1, elarchi.IndexOf(".") - elarchi.IndexOf("_") - 1))

            Dim objReader As New StreamReader(archi, Encoding.GetEncoding("ISO-8859-1"))
            Dim lineascad As String = objReader.ReadToEnd()

            ' Filters characters by code from 0 to 254. Code 160 is removed even though it lies in
            ' 32 to 173, and codes in the next Case list are kept. Any other code is kept only
            ' inside 32 to 173. So Chr(9) and Chr(200) are removed, Chr(65) stays, and 10 and 13
            ' keep the line breaks.
            For i = 0 To 254
                Select Case (i)
                    Case 160
                        lineascad = lineascad.Replace(Chr(i), "")
                    Case 10, 13, 181, 190, 211, 214, 233, 237, 243, 244, 193, 201, 205, 209, 218, 225, 241, 250
                    Case Else
                        If (i >= 32 And i <= 173) Then
                        Else
                            lineascad = lineascad.Replace(Chr(i), "")
                        End If
                End Select
            Next

            objReader.Close()

            ' Nombre_TD is used only in the success balloon. Every code accepted by the timer has
            ' a Case here.
            Select Case (id_doc)
                Case 30
                    Nombre_TD = "FACTURA"
                Case 32
                    Nombre_TD = "FACTURA EXENTA"
                Case 35
                    Nombre_TD = "BOLETA"
                Case 38
                    Nombre_TD = "BOLETA EXENTA"
                Case 45
                    Nombre_TD = "FACTURA DE COMPRA"
                Case 50
                    Nombre_TD = "GUÍA DE DESPACHO"
                Case 55
                    Nombre_TD = "NOTA DE DÉBITO"
                Case 60
                    Nombre_TD = "NOTA DE CRÉDITO"
                Case 40
                    Nombre_TD = "LIQUIDACIÓN FACTURA"
                Case 101
                    Nombre_TD = "FACTURA DE EXPORTACIÓN"
                Case 102
                    Nombre_TD = "FACTURA EXENTA A ZONA FRANCA"
                Case 103
                    Nombre_TD = "LIQUIDACIÓN DE COMISIONISTA DISTRIBUIDOR"
                Case 104
                    Nombre_TD = "NOTA DE DÉBITO DE EXPORTACIÓN"
                Case 105
                    Nombre_TD = "BOLETA LIQUIDACIÓN"
                Case 106
                    Nombre_TD = "NOTA DE CRÉDITO DE EXPORTACIÓN"
                Case 108
                    Nombre_TD = "SRF SOLICITUD REGISTRO FACTURA"

                'ELECTRONICOS
                Case 33
                    Nombre_TD = "FACTURA ELECTRÓNICA"
                Case 34
                    Nombre_TD = "FACTURA EXENTA ELECTRÓNICA"
                Case 39
                    Nombre_TD = "BOLETA ELECTRÓNICA"
                Case 46
                    Nombre_TD = "FACTURA DE COMPRA ELECTRÓNICA"
                Case 56
                    Nombre_TD = "NOTA DE DÉBITO ELECTRÓNICA"
                Case 61
                    Nombre_TD = "NOTA DE CRÉDITO ELECTRÓNICA"
                Case 52
                    Nombre_TD = "GUÍA DE DESPACHO ELECTRÓNICA"
                'ELECTRONICOS

                'COMPRAS
                Case 801
                    Nombre_TD = "ORDEN DE COMPRA"
                Case 802
                    Nombre_TD = "NOTA DE PEDIDO"
                Case 803
                    Nombre_TD = "CONTRATO"
                Case 804
                    Nombre_TD = "RESOLUCION"
                Case 805
                    Nombre_TD = "PROCESO CHILECOMPRA "
                Case 806
                    Nombre_TD = "FICHA CHILECOMPRA"
                    'COMPRAS
            End Select


            W_request = New System.Net.WebClient()
            W_request.Headers.Add("Content-Type", "application/x-www-form-urlencoded")

            ' For example: docid=33_1234&comando=emitir&parametros=<printer>,4&datos=<text>, with
            ' the printer and the text URL-encoded.
            bytes = System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes("docid=" & id_doc.ToString & "_" & folio &
                     "&comando=emitir&parametros=" & System.Web.HttpUtility.UrlEncode(imp_doc_elec, Encoding.GetEncoding("ISO-8859-1")) & "," & las_copias &
                     "&datos=" & System.Web.HttpUtility.UrlEncode(lineascad, Encoding.GetEncoding("ISO-8859-1")))

            URI = "http://" + servidor + ":" + el_ambiente.ToString + "/ca4xml"
            ' WebClient throws on connection failure or an error HTTP status. The Catch reports it
            ' and the file stays for the next tick.
            bytesRes = W_request.UploadData(URI, "POST", bytes)
            W_request.Dispose()
            respuesta2 = System.Text.Encoding.ASCII.GetString(bytesRes)

            ' The reply is pipe-separated, and field 0 equal to "1" means success. On failure,
            ' field 6 is shown as the message; in the CAF case, fields 5 and 3 are shown as RUT
            ' and folio.
            Dim Lista As String() = Split(respuesta2, "|")

            If Lista(0) = "1" Then
                fin_registro = True
                Mensaje_Balloon(Me, Nombre_TD + " - " + folio.ToString, "Generado Correctamente", 3, ToolTipIcon.Info)
                ' Deleting only on success is what stops a document from being sent twice. A file
                ' that fails stays in the folder and is sent again at every tick.
                File.Delete(archi)
            Else
                fin_registro = False
                If Lista.Length >= 7 Then
                    If Lista(6).ToUpper.Contains("NO SE ENCONTRO UN CERTIFICADO CAF PARA") Then
                        Mensaje_Balloon(Me, "Fallo en la Generación del DTE", "NO SE ENCONTRO UN CERTIFICADO CAF PARA RUT " + Lista(5) + " FOLIO " + Lista(3), 5, ToolTipIcon.Info)
                        ' Leaving here skips the generic failure message, so only the CAF message
                        ' appears.
                        Exit Sub
                    End If
                End If
                Mensaje_Balloon(Me, "Fallo en la Generación del DTE:", vbCrLf + vbCrLf + Lista(6).ToUpper, 5, ToolTipIcon.Info)
            End If

        Catch ex As Exception
            fin_registro = False
            ' The fourth argument is el_intervalo - 3, e.g. 27 with the default 30. The file name
            ' is appended so the failing file can be found in the folder.
            Mensaje_Balloon(Me, "ERROR", ex.Message + vbLf + elarchi, el_intervalo - 3, ToolTipIcon.Info)
        End Try
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        ' Mono does not add NotifyIcon1 to components, so Dispose would leave it (and its balloon)
        ' to the finalizer, which hangs or fails once the program has ended.
        NotifyIcon1.Dispose()
        ' The form is closed and disposed only after the tray icon has been disposed above.
        Close()
        Dispose()
    End Sub

End Class
