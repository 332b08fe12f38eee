<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtServidor = New System.Windows.Forms.TextBox()
        Me.txtImpresora = New System.Windows.Forms.TextBox()
        Me.txtCarpeta = New System.Windows.Forms.TextBox()
        Me.nudIntervalo = New System.Windows.Forms.NumericUpDown()
        Me.nudCopias = New System.Windows.Forms.NumericUpDown()
        Me.nudAmbiente = New System.Windows.Forms.NumericUpDown()
        Me.nudFormato = New System.Windows.Forms.NumericUpDown()
        Me.nudRutFirmante = New System.Windows.Forms.NumericUpDown()
        Me.txtDvFirmante = New System.Windows.Forms.TextBox()
        Me.nudOficinaResol = New System.Windows.Forms.NumericUpDown()
        Me.txtFechaResol = New System.Windows.Forms.TextBox()
        Me.txtNumeroResol = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Servidor"
        Me.txtServidor.Location = New System.Drawing.Point(120, 12)
        Me.txtServidor.Name = "txtServidor"
        Me.txtServidor.Size = New System.Drawing.Size(200, 20)
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Impresora"
        Me.txtImpresora.Location = New System.Drawing.Point(120, 38)
        Me.txtImpresora.Name = "txtImpresora"
        Me.txtImpresora.Size = New System.Drawing.Size(200, 20)
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Carpeta"
        Me.txtCarpeta.Location = New System.Drawing.Point(120, 64)
        Me.txtCarpeta.Name = "txtCarpeta"
        Me.txtCarpeta.Size = New System.Drawing.Size(200, 20)
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Intervalo (seg.)"
        Me.nudIntervalo.Location = New System.Drawing.Point(120, 90)
        Me.nudIntervalo.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.nudIntervalo.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudIntervalo.Name = "nudIntervalo"
        Me.Label5.Location = New System.Drawing.Point(12, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Copias"
        Me.nudCopias.Location = New System.Drawing.Point(120, 116)
        Me.nudCopias.Name = "nudCopias"
        Me.Label6.Location = New System.Drawing.Point(12, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Puerto"
        Me.nudAmbiente.Location = New System.Drawing.Point(120, 142)
        Me.nudAmbiente.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudAmbiente.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAmbiente.Name = "nudAmbiente"
        Me.Label7.Location = New System.Drawing.Point(12, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Formato"
        Me.nudFormato.Location = New System.Drawing.Point(120, 168)
        Me.nudFormato.Name = "nudFormato"
        Me.Label8.Location = New System.Drawing.Point(12, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "RUT firmante"
        Me.nudRutFirmante.Location = New System.Drawing.Point(120, 194)
        Me.nudRutFirmante.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.nudRutFirmante.Name = "nudRutFirmante"
        Me.Label9.Location = New System.Drawing.Point(12, 223)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "DV firmante"
        Me.txtDvFirmante.Location = New System.Drawing.Point(120, 220)
        Me.txtDvFirmante.MaxLength = 1
        Me.txtDvFirmante.Name = "txtDvFirmante"
        Me.Label10.Location = New System.Drawing.Point(12, 249)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Oficina resol."
        Me.nudOficinaResol.Location = New System.Drawing.Point(120, 246)
        Me.nudOficinaResol.Name = "nudOficinaResol"
        Me.Label11.Location = New System.Drawing.Point(12, 275)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Fecha resol."
        Me.txtFechaResol.Location = New System.Drawing.Point(120, 272)
        Me.txtFechaResol.Name = "txtFechaResol"
        Me.Label12.Location = New System.Drawing.Point(12, 301)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Número resol."
        Me.txtNumeroResol.Location = New System.Drawing.Point(120, 298)
        Me.txtNumeroResol.Name = "txtNumeroResol"
        Me.btnAceptar.Location = New System.Drawing.Point(164, 330)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(245, 330)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cancelar"
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(334, 365)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7, Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.txtServidor, Me.txtImpresora, Me.txtCarpeta, Me.nudIntervalo, Me.nudCopias, Me.nudAmbiente, Me.nudFormato, Me.nudRutFirmante, Me.txtDvFirmante, Me.nudOficinaResol, Me.txtFechaResol, Me.txtNumeroResol, Me.btnAceptar, Me.btnCancelar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfiguracion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtServidor As System.Windows.Forms.TextBox
    Friend WithEvents txtImpresora As System.Windows.Forms.TextBox
    Friend WithEvents txtCarpeta As System.Windows.Forms.TextBox
    Friend WithEvents nudIntervalo As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudCopias As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAmbiente As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudFormato As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudRutFirmante As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDvFirmante As System.Windows.Forms.TextBox
    Friend WithEvents nudOficinaResol As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtFechaResol As System.Windows.Forms.TextBox
    Friend WithEvents txtNumeroResol As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

End Class
