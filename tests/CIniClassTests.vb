''' <summary>
''' Walks one INI file through CIniClass: a key missing from an empty [CONFIGURACION] gives the
''' default "d"; the first write inserts CLAVE=1 at index 4, just after that header; the second
''' write finds the key ignoring case and replaces the line with the caller's spelling, clave=2; and
''' the unknown section [NUEVA] is added at the end, leaving [OTRA] untouched.
''' </summary>
Public Class CIniClassTests
    <Fact>
    Public Sub LeeYGraba_ClaveAusenteDaElDefectoYUnaSegundaEscrituraReemplaza()
        Dim ini As New CIniClass With {.Archivo = Path.GetTempFileName()}
        File.WriteAllText(ini.Archivo, "[OTRA]" & vbCrLf & "CLAVE=de otra" & vbCrLf & vbCrLf & "[CONFIGURACION]" & vbCrLf)
        Assert.Equal("d", ini.LeeIni("CONFIGURACION", "CLAVE", "d"))
        ini.GrabaIni("CONFIGURACION", "CLAVE", "1")
        ini.GrabaIni("configuracion", "clave", "2")
        ini.GrabaIni("NUEVA", "CLAVE", "3")
        Assert.Equal("2", ini.LeeIni("CONFIGURACION", "CLAVE", "d"))
        Assert.Equal("de otra", ini.LeeIni("OTRA", "CLAVE", "d"))
        Assert.Equal({"[OTRA]", "CLAVE=de otra", "", "[CONFIGURACION]", "clave=2", "[NUEVA]", "CLAVE=3"}, File.ReadAllLines(ini.Archivo))
        File.Delete(ini.Archivo)
    End Sub
End Class
