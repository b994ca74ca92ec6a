Partial Class frmGrabar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbVelocidad As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUnidades As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents Barra As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents picUni As System.Windows.Forms.PictureBox
    Friend WithEvents picVel As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCerrarCD As System.Windows.Forms.CheckBox
    Friend WithEvents chkVerificar As System.Windows.Forms.CheckBox
    Friend WithEvents chkBorrar As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGrabar))
        Me.cmbVelocidad = New System.Windows.Forms.ComboBox
        Me.cmbUnidades = New System.Windows.Forms.ComboBox
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.picUni = New System.Windows.Forms.PictureBox
        Me.picVel = New System.Windows.Forms.PictureBox
        Me.Barra = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCerrarCD = New System.Windows.Forms.CheckBox
        Me.chkVerificar = New System.Windows.Forms.CheckBox
        Me.chkBorrar = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbVelocidad
        '
        Me.cmbVelocidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVelocidad.Location = New System.Drawing.Point(308, 60)
        Me.cmbVelocidad.Name = "cmbVelocidad"
        Me.cmbVelocidad.Size = New System.Drawing.Size(109, 23)
        Me.cmbVelocidad.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cmbVelocidad, "Velocidad de grabación")
        '
        'cmbUnidades
        '
        Me.cmbUnidades.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnidades.Location = New System.Drawing.Point(228, 22)
        Me.cmbUnidades.Name = "cmbUnidades"
        Me.cmbUnidades.Size = New System.Drawing.Size(189, 23)
        Me.cmbUnidades.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.cmbUnidades, "Unidad en la que se grabarán los ficheros")
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(217, 231)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 31)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnCancelar, "Cancela el proceso")
        '
        'btnGrabar
        '
        Me.btnGrabar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrabar.Image = CType(resources.GetObject("btnGrabar.Image"), System.Drawing.Image)
        Me.btnGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGrabar.Location = New System.Drawing.Point(127, 231)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(75, 31)
        Me.btnGrabar.TabIndex = 8
        Me.btnGrabar.Text = "Aceptar"
        Me.btnGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnGrabar, "Graba el disco")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(199, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Seleccione la velocidad de grabación"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Seleccione la unidad de grabación"
        '
        'picUni
        '
        Me.picUni.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picUni.Image = CType(resources.GetObject("picUni.Image"), System.Drawing.Image)
        Me.picUni.Location = New System.Drawing.Point(198, 21)
        Me.picUni.Name = "picUni"
        Me.picUni.Size = New System.Drawing.Size(28, 31)
        Me.picUni.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picUni.TabIndex = 12
        Me.picUni.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picUni, "Haga click para ver las unidades disponibles")
        '
        'picVel
        '
        Me.picVel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picVel.Image = CType(resources.GetObject("picVel.Image"), System.Drawing.Image)
        Me.picVel.Location = New System.Drawing.Point(278, 59)
        Me.picVel.Name = "picVel"
        Me.picVel.Size = New System.Drawing.Size(28, 31)
        Me.picVel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picVel.TabIndex = 13
        Me.picVel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picVel, "Haga click para ver las velocidades disponibles")
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(9, 167)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(405, 23)
        Me.Barra.TabIndex = 14
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(9, 199)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(405, 23)
        Me.lblStatus.TabIndex = 15
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'chkCerrarCD
        '
        Me.chkCerrarCD.Checked = True
        Me.chkCerrarCD.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCerrarCD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkCerrarCD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCerrarCD.Location = New System.Drawing.Point(319, 18)
        Me.chkCerrarCD.Name = "chkCerrarCD"
        Me.chkCerrarCD.Size = New System.Drawing.Size(76, 30)
        Me.chkCerrarCD.TabIndex = 19
        Me.chkCerrarCD.Text = "Cerrar CD"
        Me.ToolTip1.SetToolTip(Me.chkCerrarCD, "Marque esta casilla para que el programa verifique los datos escritos")
        '
        'chkVerificar
        '
        Me.chkVerificar.Checked = True
        Me.chkVerificar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkVerificar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVerificar.Location = New System.Drawing.Point(7, 18)
        Me.chkVerificar.Name = "chkVerificar"
        Me.chkVerificar.Size = New System.Drawing.Size(146, 30)
        Me.chkVerificar.TabIndex = 18
        Me.chkVerificar.Text = "Verificar datos escritos"
        Me.ToolTip1.SetToolTip(Me.chkVerificar, "Marque esta casilla para que el programa verifique los datos escritos")
        '
        'chkBorrar
        '
        Me.chkBorrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkBorrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBorrar.Location = New System.Drawing.Point(162, 18)
        Me.chkBorrar.Name = "chkBorrar"
        Me.chkBorrar.Size = New System.Drawing.Size(148, 30)
        Me.chkBorrar.TabIndex = 20
        Me.chkBorrar.Text = "Borrar disco regrabable"
        Me.ToolTip1.SetToolTip(Me.chkBorrar, "Marque esta casilla para que el programa borre el disco antes de realizar la copia")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkBorrar)
        Me.GroupBox1.Controls.Add(Me.chkCerrarCD)
        Me.GroupBox1.Controls.Add(Me.chkVerificar)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 98)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 57)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'frmGrabar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 16)
        Me.ClientSize = New System.Drawing.Size(422, 272)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Barra)
        Me.Controls.Add(Me.picVel)
        Me.Controls.Add(Me.picUni)
        Me.Controls.Add(Me.cmbVelocidad)
        Me.Controls.Add(Me.cmbUnidades)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnGrabar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGrabar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grabar CD"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
