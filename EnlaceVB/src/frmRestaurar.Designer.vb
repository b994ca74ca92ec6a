Partial Class frmRestaurar
	Inherits System.Windows.Forms.Form

	'Form reemplaza a Dispose para limpiar la lista de componentes.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer
	
	'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
	'Puede modificarse utilizando el Diseñador de Windows Forms.
	'No lo modifique con el editor de código.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRestaurar))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnUnidades = New System.Windows.Forms.PictureBox
        Me.cmbUnidades = New System.Windows.Forms.ComboBox
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblFic = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnExplorar = New System.Windows.Forms.PictureBox
        Me.txtDestino = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fldBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnUnidades)
        Me.GroupBox1.Controls.Add(Me.cmbUnidades)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(354, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Unidad origen"
        '
        'btnUnidades
        '
        Me.btnUnidades.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUnidades.Image = CType(resources.GetObject("btnUnidades.Image"), System.Drawing.Image)
        Me.btnUnidades.Location = New System.Drawing.Point(319, 15)
        Me.btnUnidades.Name = "btnUnidades"
        Me.btnUnidades.Size = New System.Drawing.Size(28, 31)
        Me.btnUnidades.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnUnidades.TabIndex = 13
        Me.btnUnidades.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnUnidades, "Haga click para ver las unidades disponibles")
        '
        'cmbUnidades
        '
        Me.cmbUnidades.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnidades.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUnidades.Location = New System.Drawing.Point(4, 18)
        Me.cmbUnidades.Name = "cmbUnidades"
        Me.cmbUnidades.Size = New System.Drawing.Size(311, 21)
        Me.cmbUnidades.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cmbUnidades, "Unidad origen en la que se encuentra la copia de seguridad")
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(189, 201)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(79, 28)
        Me.btnCancelar.TabIndex = 7
        Me.btnCancelar.Text = "Cancelar "
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnCancelar, "Anula la restauración de la copia")
        '
        'btnAceptar
        '
        Me.btnAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(93, 201)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(79, 28)
        Me.btnAceptar.TabIndex = 6
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnAceptar, "Restaura la copia")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblFic)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 68)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(354, 55)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Archivo de copia"
        '
        'lblFic
        '
        Me.lblFic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFic.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblFic.Location = New System.Drawing.Point(4, 20)
        Me.lblFic.Name = "lblFic"
        Me.lblFic.Size = New System.Drawing.Size(347, 28)
        Me.lblFic.TabIndex = 0
        Me.lblFic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFic, "Nombre del archivo que contiene la copia de seguridad")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnExplorar)
        Me.GroupBox3.Controls.Add(Me.txtDestino)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 130)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(354, 56)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Restaurar en"
        '
        'btnExplorar
        '
        Me.btnExplorar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExplorar.Image = CType(resources.GetObject("btnExplorar.Image"), System.Drawing.Image)
        Me.btnExplorar.Location = New System.Drawing.Point(320, 17)
        Me.btnExplorar.Name = "btnExplorar"
        Me.btnExplorar.Size = New System.Drawing.Size(28, 31)
        Me.btnExplorar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnExplorar.TabIndex = 13
        Me.btnExplorar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnExplorar, "Haga click para ver las unidades disponibles")
        '
        'txtDestino
        '
        Me.txtDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDestino.Location = New System.Drawing.Point(4, 20)
        Me.txtDestino.Name = "txtDestino"
        Me.txtDestino.Size = New System.Drawing.Size(311, 20)
        Me.txtDestino.TabIndex = 0
        Me.txtDestino.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDestino, "Carpeta en la que se restaurará la copia")
        '
        'fldBrowser
        '
        Me.fldBrowser.Description = "Seleccione la carpeta donde se restaurarán los datos"
        '
        'frmRestaurar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 16)
        Me.ClientSize = New System.Drawing.Size(360, 241)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRestaurar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restaurar copias"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnExplorar As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnUnidades As System.Windows.Forms.PictureBox
	Friend WithEvents fldBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
	Friend WithEvents txtDestino As System.Windows.Forms.TextBox
	Friend WithEvents cmbUnidades As System.Windows.Forms.ComboBox
	Friend WithEvents lblFic As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

End Class
