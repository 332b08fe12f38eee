''' <summary>
''' Los trabajos del programa, a través del formulario EnvioDTE que el programa abre al iniciar.
''' </summary>
Public Class EnvioDTETests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own random temp folder.
    ''' That folder holds the INI and is also the watched CARPETA.
    ''' </summary>
    Private ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding("ISO-8859-1")
    Private Formulario As EnvioDTE

    Public Sub New()
        Directory.CreateDirectory(Carpeta)
        ' The tests read this path back, so setting it before the form is shown keeps all INI
        ' reads and writes inside the temp folder.
        dirini = Path.Combine(Carpeta, "EnvioDTE.ini")
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test. Formulario is set only by Mostrar, so every test has to
    ''' show the form, either directly or through Iniciar.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Mono no agrega NotifyIcon a components: se libera aquí y no en el finalizador al salir.
        Formulario.NotifyIcon1.Dispose()
        Formulario.Dispose()
        Directory.Delete(Carpeta, True)
    End Sub

    ' Muestra el formulario principal, el mismo que el programa abre al iniciar.
    Private Function Mostrar() As EnvioDTE
        ' This is the VB default instance, the same one frmConfiguracion reaches as
        ' EnvioDTE.Timer1. Once the previous test has disposed it, the next access yields a new
        ' form.
        Formulario = Envía_DTE_Acepta_Post.My.MyProject.Forms.EnvioDTE
        Formulario.Show()
        Return Formulario
    End Function

    Private Function Iniciar(ByVal puerto As Integer, ByVal intervalo As Integer) As EnvioDTE
        ' AMBIENTE carries the port the service listens on: the send tests pass that port, and
        ' 5002 is both the stub's default and the first-start value.
        File.WriteAllLines(dirini, {"[CONFIGURACION]", "SERVIDOR=127.0.0.1", "IMPRESORA=PDF+", "CARPETA=" & Carpeta,
            "INTERVALO=" & intervalo, "COPIAS=2", "AMBIENTE=" & puerto, "FORMATO=1", "RUTFIRMANTE=76123456",
            "DVFIRMANTE=K", "OFICINARESOL=80", "FECHARESOL=14-02-2014", "NUMERORESOL=42"})
        Return Mostrar()
    End Function

    Private Shared Function PuertoLibre() As Integer
        ' Port 0 lets the OS choose a free loopback port. Stopping the listener leaves that port
        ' unused, so a caller can either start the service on it or use it as a server that does
        ' not answer.
        Dim oyente As New TcpListener(IPAddress.Loopback, 0)
        oyente.Start()
        PuertoLibre = CType(oyente.LocalEndpoint, IPEndPoint).Port
        oyente.Stop()
    End Function

    ' Atiende los eventos (los ticks de Timer1) hasta que se cumpla la condición, 15 segundos a lo más.
    Private Shared Sub Esperar(ByVal condicion As Func(Of Boolean))
        Dim limite As Date = Now.AddSeconds(15)
        ' Timer1 ticks only through the message loop of this test thread, hence DoEvents. The
        ' 15-second limit ends the wait even if the condition never holds, and the assertions that
        ' follow then fail.
        Do Until condicion() OrElse Now > limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub PrimerInicio_GrabaLosValoresPorDefectoYNoEnvia()
        Dim f As EnvioDTE = Mostrar()
        Dim lineas As String() = File.ReadAllLines(dirini)
        ' Expects the INI to hold 13 lines: the header plus one line for each of the 12 keys.
        Assert.Equal(13, lineas.Length)
        Assert.Equal({"[CONFIGURACION]", "SERVIDOR=localhost", "INTERVALO=30", "AMBIENTE=5002"}, {lineas(0), lineas(1), lineas(4), lineas(6)})
        Assert.False(f.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub InicioConIni_CargaLasVariablesYArrancaElEnvio()
        Dim f As EnvioDTE = Iniciar(5050, 7)
        Assert.Equal({"127.0.0.1", "PDF+", Carpeta, "K", "14-02-2014", "42"}, {servidor, imp_doc_elec, ubic_archivo, el_dvf, la_fechares, el_numerores})
        Assert.Equal({7, 2, 5050, 1, 76123456, 80}, {el_intervalo, las_copias, el_ambiente, el_formato, el_rutf, la_oficinares})
        Assert.True(f.Timer1.Enabled)
        ' An interval of 7 seconds becomes 7 * 1000 = 7000 ms.
        Assert.Equal(7000, f.Timer1.Interval)
    End Sub

    <Fact>
    Public Sub PausarYReiniciar_DetienenYArrancanElEnvio()
        Dim f As EnvioDTE = Iniciar(5002, 30)
        f.PausarEnvíoToolStripMenuItem.PerformClick()
        Assert.Equal({False, False, True}, {f.Timer1.Enabled, f.PausarEnvíoToolStripMenuItem.Enabled, f.ReiniciarEnvíoToolStripMenuItem.Enabled})
        f.ReiniciarEnvíoToolStripMenuItem.PerformClick()
        Assert.Equal({True, True, False}, {f.Timer1.Enabled, f.PausarEnvíoToolStripMenuItem.Enabled, f.ReiniciarEnvíoToolStripMenuItem.Enabled})
    End Sub

    <Fact>
    Public Sub Salir_CierraElPrograma()
        Iniciar(5002, 30).SalirToolStripMenuItem.PerformClick()
        Assert.True(Formulario.IsDisposed)
    End Sub

    ' Abre Configuración desde el menú y, con el diálogo a la vista, le aplica la acción.
    Private Sub Configurar(ByVal accion As Action(Of frmConfiguracion))
        ' The assertions after Configurar assume PerformClick returns only once the dialog has
        ' closed. The tick is therefore handled by the dialog's own message loop, and it stops the
        ' timer first so the action runs just once.
        Dim reloj As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler reloj.Tick, Sub()
                                   reloj.Stop()
                                   ' Single throws unless exactly one frmConfiguracion is open.
                                   accion(Application.OpenForms.OfType(Of frmConfiguracion)().Single())
                               End Sub
        Formulario.ConfiguraciónToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub Configuracion_AceptarGrabaYReanudaYCerrarNoCambiaNada()
        ' No INI is written here, so the dialog starts from the first-start defaults. IMPRESORA
        ' and AMBIENTE keep them ("SIN IMPRESORA DEFINIDA", 5002), and RUTFIRMANTE stays at index
        ' 8 because GrabaIni replaces lines in place.
        Mostrar()
        Configurar(Sub(d)
                       d.txtServidor.Text = "127.0.0.1"
                       d.txtCarpeta.Text = Carpeta
                       d.nudIntervalo.Value = 5
                       d.nudRutFirmante.Value = 76123456
                       d.btnAceptar.PerformClick()
                   End Sub)
        Dim ini As String() = File.ReadAllLines(dirini)
        Assert.Equal({"SERVIDOR=127.0.0.1", "CARPETA=" & Carpeta, "INTERVALO=5", "RUTFIRMANTE=76123456"}, {ini(1), ini(3), ini(4), ini(8)})
        Assert.Equal({"127.0.0.1", Carpeta, "SIN IMPRESORA DEFINIDA"}, {servidor, ubic_archivo, imp_doc_elec})
        Assert.Equal({5, 76123456, 5002, 5000}, {el_intervalo, el_rutf, el_ambiente, Formulario.Timer1.Interval})
        Assert.True(Formulario.Timer1.Enabled)

        ' Closing without Aceptar must leave the INI byte-for-byte equal, the interval at 5000 and
        ' servidor unchanged.
        Configurar(Sub(d)
                       d.txtServidor.Text = "otro"
                       d.nudIntervalo.Value = 9
                       d.Close()
                   End Sub)
        Assert.Equal(ini, File.ReadAllLines(dirini))
        Assert.Equal({5, 5000}, {el_intervalo, Formulario.Timer1.Interval})
        Assert.Equal("127.0.0.1", servidor)
    End Sub

    Private Sub Archivo(ByVal nombre As String, ByVal texto As String)
        File.WriteAllText(Path.Combine(Carpeta, nombre), texto, Latin1)
    End Sub

    <Fact>
    Public Sub Envio_EmiteElDocumentoCubiertoYDejaLosDemas()
        Dim puerto As Integer = PuertoLibre()
        ' Main loops forever, so it runs on a background thread that does not keep the test
        ' process alive. "76123456-7" splits into two parts and does not parse as a number, so it
        ' becomes the RUT.
        Dim servicio As New Threading.Thread(Sub() Ca4xml.Main({"76123456-7", "33:1-100", puerto.ToString()})) With {.IsBackground = True}
        servicio.Start()
        ' Only 33_15 has code 33 with a folio in 1..100. 33_ has no folio, ab_1 has no number, 61
        ' and 99 have no range, and notas has no underscore.
        Archivo("33_15.txt", "Total" & ChrW(160) & "1" & ChrW(7) & " cañón é&a=1+2%" & vbCrLf)
        Archivo("33_.txt", "sin folio")
        Archivo("ab_1.txt", "sin codigo")
        Archivo("61_15.txt", "nota")
        Archivo("99_1.txt", "otro")
        Archivo("notas.txt", "sin codigo")

        Iniciar(puerto, 3)
        ' The file leaving the folder marks a successful emission.
        Esperar(Function() Not File.Exists(Path.Combine(Carpeta, "33_15.txt")))

        ' The service runs in the same process, so emitidos sits under the test's own base
        ' directory.
        Dim emitido As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "emitidos", "33_15.txt"), Latin1)
        ' The parametros line is "PDF+,2", that is IMPRESORA and COPIAS. The non-breaking space
        ' and BEL characters are dropped, while ñ, é, &, = , + and % arrive intact.
        Assert.Equal("PDF+,2" & vbCrLf & "Total1 cañón é&a=1+2%" & vbCrLf, emitido)
        ' OrderBy uses the culture comparer, which puts ab_1.txt before EnvioDTE.ini; an ordinal
        ' comparison would not.
        Assert.Equal({"33_.txt", "61_15.txt", "99_1.txt", "ab_1.txt", "EnvioDTE.ini", "notas.txt"}, Directory.GetFiles(Carpeta).Select(Function(n) Path.GetFileName(n)).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub Envio_ServidorQueNoResponde_AvisaErrorYDejaElArchivo()
        Archivo("33_16.txt", "Total")
        ' Nothing listens on this port, so the send fails.
        Dim f As EnvioDTE = Iniciar(PuertoLibre(), 3)
        Esperar(Function() f.NotifyIcon1.BalloonTipTitle = "ERROR")
        Assert.Equal("ERROR", f.NotifyIcon1.BalloonTipTitle)
        Assert.True(File.Exists(Path.Combine(Carpeta, "33_16.txt")))
    End Sub
End Class
