''' <summary>
''' Muestra y graba las claves de [CONFIGURACION]. Aceptar las deja en el INI, en las variables
''' del programa y en el intervalo de Timer1; cerrar de otro modo no cambia nada.
''' </summary>
Public Class frmConfiguracion
    Dim Ini As New CIniClass

    ' Cada clave del INI con el control que la muestra.
    Private Function Campos() As Dictionary(Of String, Control)
        Return New Dictionary(Of String, Control) From {
            {"SERVIDOR", txtServidor}, {"IMPRESORA", txtImpresora}, {"CARPETA", txtCarpeta},
            {"INTERVALO", nudIntervalo}, {"COPIAS", nudCopias}, {"AMBIENTE", nudAmbiente},
            {"FORMATO", nudFormato}, {"RUTFIRMANTE", nudRutFirmante}, {"DVFIRMANTE", txtDvFirmante},
            {"OFICINARESOL", nudOficinaResol}, {"FECHARESOL", txtFechaResol}, {"NUMERORESOL", txtNumeroResol}}
    End Function

    Private Sub frmConfiguracion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Ini.Archivo = dirini
        For Each campo In Campos()
            Dim valor As String = Ini.LeeIni("CONFIGURACION", campo.Key, "")
            If TypeOf campo.Value Is NumericUpDown Then
                CType(campo.Value, NumericUpDown).Value = Val(valor)
            Else
                campo.Value.Text = valor
            End If
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        For Each campo In Campos()
            If TypeOf campo.Value Is NumericUpDown Then
                Ini.GrabaIni("CONFIGURACION", campo.Key, CType(campo.Value, NumericUpDown).Value.ToString())
            Else
                Ini.GrabaIni("CONFIGURACION", campo.Key, campo.Value.Text)
            End If
        Next

        servidor = txtServidor.Text
        imp_doc_elec = txtImpresora.Text
        ubic_archivo = txtCarpeta.Text
        el_intervalo = nudIntervalo.Value
        las_copias = nudCopias.Value
        el_ambiente = nudAmbiente.Value
        el_formato = nudFormato.Value
        el_rutf = nudRutFirmante.Value
        el_dvf = txtDvFirmante.Text
        la_oficinares = nudOficinaResol.Value
        la_fechares = txtFechaResol.Text
        el_numerores = txtNumeroResol.Text

        EnvioDTE.Timer1.Interval = el_intervalo * 1000
        Close()
    End Sub
End Class
