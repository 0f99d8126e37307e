<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnFetch = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblServicios = New System.Windows.Forms.Label()
        Me.chkServicios = New System.Windows.Forms.CheckBox()
        Me.lblAdministracion = New System.Windows.Forms.Label()
        Me.chkAdministracion = New System.Windows.Forms.CheckBox()
        Me.lblPrestamo = New System.Windows.Forms.Label()
        Me.chkPrestamo = New System.Windows.Forms.CheckBox()
        Me.lblInventario = New System.Windows.Forms.Label()
        Me.chkInventario = New System.Windows.Forms.CheckBox()
        Me.lblConversion = New System.Windows.Forms.Label()
        Me.chkConversion = New System.Windows.Forms.CheckBox()
        Me.lblConsulta = New System.Windows.Forms.Label()
        Me.chkConsulta = New System.Windows.Forms.CheckBox()
        Me.lblAnalisis = New System.Windows.Forms.Label()
        Me.chkAnalisis = New System.Windows.Forms.CheckBox()
        Me.lblAdquisiciones = New System.Windows.Forms.Label()
        Me.chkAdquisiciones = New System.Windows.Forms.CheckBox()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.chkBeta = New System.Windows.Forms.CheckBox()
        Me.BtnUpdate = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFetch
        '
        Me.btnFetch.Location = New System.Drawing.Point(171, 253)
        Me.btnFetch.Name = "btnFetch"
        Me.btnFetch.Size = New System.Drawing.Size(95, 33)
        Me.btnFetch.TabIndex = 0
        Me.btnFetch.Text = "Buscar"
        Me.btnFetch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblServicios)
        Me.GroupBox1.Controls.Add(Me.chkServicios)
        Me.GroupBox1.Controls.Add(Me.lblAdministracion)
        Me.GroupBox1.Controls.Add(Me.chkAdministracion)
        Me.GroupBox1.Controls.Add(Me.lblPrestamo)
        Me.GroupBox1.Controls.Add(Me.chkPrestamo)
        Me.GroupBox1.Controls.Add(Me.lblInventario)
        Me.GroupBox1.Controls.Add(Me.chkInventario)
        Me.GroupBox1.Controls.Add(Me.lblConversion)
        Me.GroupBox1.Controls.Add(Me.chkConversion)
        Me.GroupBox1.Controls.Add(Me.lblConsulta)
        Me.GroupBox1.Controls.Add(Me.chkConsulta)
        Me.GroupBox1.Controls.Add(Me.lblAnalisis)
        Me.GroupBox1.Controls.Add(Me.chkAnalisis)
        Me.GroupBox1.Controls.Add(Me.lblAdquisiciones)
        Me.GroupBox1.Controls.Add(Me.chkAdquisiciones)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(353, 208)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Módulos SIABUC9"
        '
        'lblServicios
        '
        Me.lblServicios.AutoSize = True
        Me.lblServicios.Location = New System.Drawing.Point(54, 186)
        Me.lblServicios.Name = "lblServicios"
        Me.lblServicios.Size = New System.Drawing.Size(50, 13)
        Me.lblServicios.TabIndex = 15
        Me.lblServicios.Tag = "SERVICIOS"
        Me.lblServicios.Text = "Servicios"
        '
        'chkServicios
        '
        Me.chkServicios.AutoSize = True
        Me.chkServicios.Location = New System.Drawing.Point(33, 186)
        Me.chkServicios.Name = "chkServicios"
        Me.chkServicios.Size = New System.Drawing.Size(15, 14)
        Me.chkServicios.TabIndex = 14
        Me.chkServicios.UseVisualStyleBackColor = True
        Me.chkServicios.Visible = False
        '
        'lblAdministracion
        '
        Me.lblAdministracion.AutoSize = True
        Me.lblAdministracion.Location = New System.Drawing.Point(54, 22)
        Me.lblAdministracion.Name = "lblAdministracion"
        Me.lblAdministracion.Size = New System.Drawing.Size(75, 13)
        Me.lblAdministracion.TabIndex = 13
        Me.lblAdministracion.Tag = "S9TOOLS"
        Me.lblAdministracion.Text = "Administración"
        '
        'chkAdministracion
        '
        Me.chkAdministracion.AutoSize = True
        Me.chkAdministracion.Location = New System.Drawing.Point(33, 22)
        Me.chkAdministracion.Name = "chkAdministracion"
        Me.chkAdministracion.Size = New System.Drawing.Size(15, 14)
        Me.chkAdministracion.TabIndex = 12
        Me.chkAdministracion.UseVisualStyleBackColor = True
        Me.chkAdministracion.Visible = False
        '
        'lblPrestamo
        '
        Me.lblPrestamo.AutoSize = True
        Me.lblPrestamo.Location = New System.Drawing.Point(54, 163)
        Me.lblPrestamo.Name = "lblPrestamo"
        Me.lblPrestamo.Size = New System.Drawing.Size(51, 13)
        Me.lblPrestamo.TabIndex = 11
        Me.lblPrestamo.Tag = "PRESTAMO"
        Me.lblPrestamo.Text = "Préstamo"
        '
        'chkPrestamo
        '
        Me.chkPrestamo.AutoSize = True
        Me.chkPrestamo.Location = New System.Drawing.Point(33, 163)
        Me.chkPrestamo.Name = "chkPrestamo"
        Me.chkPrestamo.Size = New System.Drawing.Size(15, 14)
        Me.chkPrestamo.TabIndex = 10
        Me.chkPrestamo.UseVisualStyleBackColor = True
        Me.chkPrestamo.Visible = False
        '
        'lblInventario
        '
        Me.lblInventario.AutoSize = True
        Me.lblInventario.Location = New System.Drawing.Point(54, 140)
        Me.lblInventario.Name = "lblInventario"
        Me.lblInventario.Size = New System.Drawing.Size(54, 13)
        Me.lblInventario.TabIndex = 9
        Me.lblInventario.Tag = "INVENTARIO"
        Me.lblInventario.Text = "Inventario"
        '
        'chkInventario
        '
        Me.chkInventario.AutoSize = True
        Me.chkInventario.Location = New System.Drawing.Point(33, 140)
        Me.chkInventario.Name = "chkInventario"
        Me.chkInventario.Size = New System.Drawing.Size(15, 14)
        Me.chkInventario.TabIndex = 8
        Me.chkInventario.UseVisualStyleBackColor = True
        Me.chkInventario.Visible = False
        '
        'lblConversion
        '
        Me.lblConversion.AutoSize = True
        Me.lblConversion.Location = New System.Drawing.Point(54, 116)
        Me.lblConversion.Name = "lblConversion"
        Me.lblConversion.Size = New System.Drawing.Size(60, 13)
        Me.lblConversion.TabIndex = 7
        Me.lblConversion.Tag = "CONVERSION"
        Me.lblConversion.Text = "Conversión"
        '
        'chkConversion
        '
        Me.chkConversion.AutoSize = True
        Me.chkConversion.Location = New System.Drawing.Point(33, 116)
        Me.chkConversion.Name = "chkConversion"
        Me.chkConversion.Size = New System.Drawing.Size(15, 14)
        Me.chkConversion.TabIndex = 6
        Me.chkConversion.UseVisualStyleBackColor = True
        Me.chkConversion.Visible = False
        '
        'lblConsulta
        '
        Me.lblConsulta.AutoSize = True
        Me.lblConsulta.Location = New System.Drawing.Point(54, 92)
        Me.lblConsulta.Name = "lblConsulta"
        Me.lblConsulta.Size = New System.Drawing.Size(48, 13)
        Me.lblConsulta.TabIndex = 5
        Me.lblConsulta.Tag = "CONSULTA"
        Me.lblConsulta.Text = "Consulta"
        '
        'chkConsulta
        '
        Me.chkConsulta.AutoSize = True
        Me.chkConsulta.Location = New System.Drawing.Point(33, 92)
        Me.chkConsulta.Name = "chkConsulta"
        Me.chkConsulta.Size = New System.Drawing.Size(15, 14)
        Me.chkConsulta.TabIndex = 4
        Me.chkConsulta.UseVisualStyleBackColor = True
        Me.chkConsulta.Visible = False
        '
        'lblAnalisis
        '
        Me.lblAnalisis.AutoSize = True
        Me.lblAnalisis.Location = New System.Drawing.Point(54, 69)
        Me.lblAnalisis.Name = "lblAnalisis"
        Me.lblAnalisis.Size = New System.Drawing.Size(42, 13)
        Me.lblAnalisis.TabIndex = 3
        Me.lblAnalisis.Tag = "ANALISIS"
        Me.lblAnalisis.Text = "Análisis"
        '
        'chkAnalisis
        '
        Me.chkAnalisis.AutoSize = True
        Me.chkAnalisis.Location = New System.Drawing.Point(33, 69)
        Me.chkAnalisis.Name = "chkAnalisis"
        Me.chkAnalisis.Size = New System.Drawing.Size(15, 14)
        Me.chkAnalisis.TabIndex = 2
        Me.chkAnalisis.UseVisualStyleBackColor = True
        Me.chkAnalisis.Visible = False
        '
        'lblAdquisiciones
        '
        Me.lblAdquisiciones.AutoSize = True
        Me.lblAdquisiciones.Location = New System.Drawing.Point(54, 45)
        Me.lblAdquisiciones.Name = "lblAdquisiciones"
        Me.lblAdquisiciones.Size = New System.Drawing.Size(72, 13)
        Me.lblAdquisiciones.TabIndex = 1
        Me.lblAdquisiciones.Tag = "ADQUISICIONES"
        Me.lblAdquisiciones.Text = "Adquisiciones"
        '
        'chkAdquisiciones
        '
        Me.chkAdquisiciones.AutoSize = True
        Me.chkAdquisiciones.Location = New System.Drawing.Point(33, 45)
        Me.chkAdquisiciones.Name = "chkAdquisiciones"
        Me.chkAdquisiciones.Size = New System.Drawing.Size(15, 14)
        Me.chkAdquisiciones.TabIndex = 0
        Me.chkAdquisiciones.UseVisualStyleBackColor = True
        Me.chkAdquisiciones.Visible = False
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(70, 253)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(95, 33)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'chkBeta
        '
        Me.chkBeta.AutoSize = True
        Me.chkBeta.Location = New System.Drawing.Point(53, 231)
        Me.chkBeta.Name = "chkBeta"
        Me.chkBeta.Size = New System.Drawing.Size(138, 17)
        Me.chkBeta.TabIndex = 3
        Me.chkBeta.Text = "Buscar versiones BETA"
        Me.chkBeta.UseVisualStyleBackColor = True
        '
        'BtnUpdate
        '
        Me.BtnUpdate.Enabled = False
        Me.BtnUpdate.Location = New System.Drawing.Point(272, 253)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(95, 33)
        Me.BtnUpdate.TabIndex = 4
        Me.BtnUpdate.Text = "Actualizar"
        Me.BtnUpdate.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(388, 298)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.chkBeta)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnFetch)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Actualizaciones Siabuc9 v.20150708"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents btnFetch As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblServicios As System.Windows.Forms.Label
    Friend WithEvents chkServicios As System.Windows.Forms.CheckBox
    Friend WithEvents lblAdministracion As System.Windows.Forms.Label
    Friend WithEvents chkAdministracion As System.Windows.Forms.CheckBox
    Friend WithEvents lblPrestamo As System.Windows.Forms.Label
    Friend WithEvents chkPrestamo As System.Windows.Forms.CheckBox
    Friend WithEvents lblInventario As System.Windows.Forms.Label
    Friend WithEvents chkInventario As System.Windows.Forms.CheckBox
    Friend WithEvents lblConversion As System.Windows.Forms.Label
    Friend WithEvents chkConversion As System.Windows.Forms.CheckBox
    Friend WithEvents lblConsulta As System.Windows.Forms.Label
    Friend WithEvents chkConsulta As System.Windows.Forms.CheckBox
    Friend WithEvents lblAnalisis As System.Windows.Forms.Label
    Friend WithEvents chkAnalisis As System.Windows.Forms.CheckBox
    Friend WithEvents lblAdquisiciones As System.Windows.Forms.Label
    Friend WithEvents chkAdquisiciones As System.Windows.Forms.CheckBox
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents chkBeta As System.Windows.Forms.CheckBox
    Friend WithEvents BtnUpdate As System.Windows.Forms.Button

End Class
