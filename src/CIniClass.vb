Imports System.IO
Imports System.Text

''' <summary>
''' Lee y graba claves de un archivo INI: líneas [SECCION] seguidas de líneas CLAVE=VALOR.
''' </summary>
Public Class CIniClass
    ' Ruta del archivo INI.
    Public Archivo As String

    Private ReadOnly Codificacion As Encoding = Encoding.GetEncoding("ISO-8859-1")

    ''' <summary>
    ''' Devuelve el valor de la clave, o el valor por defecto si la clave no está.
    ''' </summary>
    Public Function LeeIni(ByVal seccion As String, ByVal clave As String, ByVal defecto As String) As String
        Dim lineas As List(Of String) = Leer()
        Dim i As Integer = Buscar(lineas, seccion, clave, Nothing)
        If i < 0 Then Return defecto
        Return lineas(i).Substring(lineas(i).IndexOf("=") + 1).Trim()
    End Function

    ''' <summary>
    ''' Reemplaza el valor de la clave, o la agrega al final de su sección (y la sección si no está).
    ''' </summary>
    Public Sub GrabaIni(ByVal seccion As String, ByVal clave As String, ByVal valor As String)
        Dim lineas As List(Of String) = Leer()
        Dim fin As Integer
        Dim i As Integer = Buscar(lineas, seccion, clave, fin)
        If i >= 0 Then
            lineas(i) = clave + "=" + valor
        ElseIf fin >= 0 Then
            lineas.Insert(fin, clave + "=" + valor)
        Else
            lineas.Add("[" + seccion + "]")
            lineas.Add(clave + "=" + valor)
        End If
        File.WriteAllLines(Archivo, lineas, Codificacion)
    End Sub

    Private Function Leer() As List(Of String)
        If Not File.Exists(Archivo) Then Return New List(Of String)
        Return File.ReadAllLines(Archivo, Codificacion).ToList()
    End Function

    ' Devuelve la línea de la clave en la sección, o -1. fin queda en la línea que sigue a la
    ' última no vacía de la sección, o -1 si la sección no está.
    Private Function Buscar(ByVal lineas As List(Of String), ByVal seccion As String, ByVal clave As String, ByRef fin As Integer) As Integer
        Dim dentro As Boolean = False
        fin = -1
        For i As Integer = 0 To lineas.Count - 1
            Dim linea As String = lineas(i).Trim()
            If linea.StartsWith("[") AndAlso linea.EndsWith("]") Then
                If dentro Then Exit For
                dentro = String.Equals(linea.Trim("["c, "]"c).Trim(), seccion, StringComparison.OrdinalIgnoreCase)
                If dentro Then fin = i + 1
            ElseIf dentro AndAlso linea <> "" Then
                fin = i + 1
                Dim igual As Integer = linea.IndexOf("=")
                If igual > 0 AndAlso String.Equals(linea.Substring(0, igual).Trim(), clave, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function
End Class
