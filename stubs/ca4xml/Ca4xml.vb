' STAND-IN for the ca4xml document-emission service, which can't be had here; it signs nothing.
'   ca4xml.exe <rut> <code>:<from>-<to> [...] [port]     (port 5002 unless given)
' Emits on 127.0.0.1 and localhost what a CAF range covers, keeps it in emitidos\<docid>.txt beside itself
' (parametros, then the text) and answers ok (1 or 0)|comando|code|folio|docid|rut|message.
Public Module Ca4xml
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding("ISO-8859-1")
    Private ReadOnly Carpeta As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "emitidos")
    Private Rut As String = ""
    ' Rangos de folios CAF: {código, desde, hasta}.
    Private ReadOnly Rangos As New List(Of Integer())

    Public Sub Main(ByVal args As String())
        Dim puerto As Integer = 5002
        Dim numero As Integer
        For Each arg In args
            Dim partes As String() = arg.Split(":"c, "-"c)
            If partes.Length = 3 AndAlso arg.Contains(":") Then
                Rangos.Add({CInt(partes(0)), CInt(partes(1)), CInt(partes(2))})
            ElseIf Integer.TryParse(arg, numero) Then
                puerto = numero
            Else
                Rut = arg
            End If
        Next
        Directory.CreateDirectory(Carpeta)
        Dim oyente As New HttpListener()
        oyente.Prefixes.Add("http://127.0.0.1:" & puerto & "/ca4xml/")
        oyente.Prefixes.Add("http://localhost:" & puerto & "/ca4xml/")
        oyente.Start()
        Console.WriteLine("ca4xml escuchando en http://127.0.0.1:" & puerto & "/ca4xml, RUT " & Rut)
        Do
            Dim contexto As HttpListenerContext = oyente.GetContext()
            Dim cuerpo As String = New StreamReader(contexto.Request.InputStream, Latin1).ReadToEnd()
            Dim respuesta As String = If(contexto.Request.HttpMethod = "POST", Atender(cuerpo), Falla("", "Solo se acepta POST"))
            Console.WriteLine(respuesta)
            Dim bytes As Byte() = Latin1.GetBytes(respuesta)
            contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
            contexto.Response.Close()
        Loop
    End Sub

    Private Function Atender(ByVal cuerpo As String) As String
        Dim campos = HttpUtility.ParseQueryString(cuerpo, Latin1)
        Dim comando As String = campos("comando")
        If comando <> "emitir" Then Return Falla(comando, "Comando no reconocido: " & comando)
        If campos("parametros") Is Nothing OrElse campos("datos") Is Nothing Then Return Falla(comando, "Faltan parametros o datos")
        Dim docid As String = campos("docid") & ""
        Dim partes As String() = docid.Split("_"c)
        Dim codigo, folio As Integer
        If partes.Length <> 2 OrElse Not Integer.TryParse(partes(0), codigo) OrElse Not Integer.TryParse(partes(1), folio) Then
            Return Falla(comando, "docid no valido: " & docid)
        End If
        Dim respuesta As String() = {"1", comando, codigo, folio, docid, Rut, "Documento emitido"}
        If Rangos.Exists(Function(r) r(0) = codigo AndAlso folio >= r(1) AndAlso folio <= r(2)) Then
            File.WriteAllText(Path.Combine(Carpeta, docid & ".txt"), campos("parametros") & vbCrLf & campos("datos"), Latin1)
        Else
            respuesta(0) = "0"
            respuesta(6) = "No se encontro un certificado CAF para el tipo " & codigo & " folio " & folio
        End If
        Return String.Join("|", respuesta)
    End Function

    Private Function Falla(ByVal comando As String, ByVal motivo As String) As String
        Return String.Join("|", "0", comando, "", "", "", Rut, motivo)
    End Function
End Module
