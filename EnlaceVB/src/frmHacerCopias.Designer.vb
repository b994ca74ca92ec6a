Partial Public Class frmHacerCopias
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstEmpresas As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnMarcarTodo As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkConfig As System.Windows.Forms.CheckBox
    Friend WithEvents chkComprimir As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNom As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnDesmarcaTodo As System.Windows.Forms.Button
    Friend WithEvents chkSubcarpetas As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHacerCopias))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnDesmarcaTodo = New System.Windows.Forms.Button
        Me.lstEmpresas = New System.Windows.Forms.CheckedListBox
        Me.btnMarcarTodo = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkComprimir = New System.Windows.Forms.CheckBox
        Me.chkConfig = New System.Windows.Forms.CheckBox
        Me.chkSubcarpetas = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtNom = New System.Windows.Forms.TextBox
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDesmarcaTodo)
        Me.GroupBox1.Controls.Add(Me.lstEmpresas)
        Me.GroupBox1.Controls.Add(Me.btnMarcarTodo)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 219)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Seleccione las empresas para la copia"
        '
        'btnDesmarcaTodo
        '
        Me.btnDesmarcaTodo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDesmarcaTodo.Location = New System.Drawing.Point(127, 25)
        Me.btnDesmarcaTodo.Name = "btnDesmarcaTodo"
        Me.btnDesmarcaTodo.Size = New System.Drawing.Size(108, 23)
        Me.btnDesmarcaTodo.TabIndex = 3
        Me.btnDesmarcaTodo.TabStop = False
        Me.btnDesmarcaTodo.Text = "Desmarcar todo"
        Me.ToolTip1.SetToolTip(Me.btnDesmarcaTodo, "Desmarca todas las empresas y los ficheros generales")
        '
        'lstEmpresas
        '
        Me.lstEmpresas.CheckOnClick = True
        Me.lstEmpresas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstEmpresas.Location = New System.Drawing.Point(8, 56)
        Me.lstEmpresas.Name = "lstEmpresas"
        Me.lstEmpresas.ScrollAlwaysVisible = True
        Me.lstEmpresas.Size = New System.Drawing.Size(447, 139)
        Me.lstEmpresas.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lstEmpresas, "Lista de las empresas")
        '
        'btnMarcarTodo
        '
        Me.btnMarcarTodo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMarcarTodo.Location = New System.Drawing.Point(8, 25)
        Me.btnMarcarTodo.Name = "btnMarcarTodo"
        Me.btnMarcarTodo.Size = New System.Drawing.Size(108, 23)
        Me.btnMarcarTodo.TabIndex = 2
        Me.btnMarcarTodo.TabStop = False
        Me.btnMarcarTodo.Text = "Marcar todo"
        Me.ToolTip1.SetToolTip(Me.btnMarcarTodo, "Marca todas las empresas y los ficheros generales")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkComprimir)
        Me.GroupBox2.Controls.Add(Me.chkConfig)
        Me.GroupBox2.Controls.Add(Me.chkSubcarpetas)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(7, 233)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(460, 87)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Opciones"
        '
        'chkComprimir
        '
        Me.chkComprimir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkComprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComprimir.Location = New System.Drawing.Point(22, 54)
        Me.chkComprimir.Name = "chkComprimir"
        Me.chkComprimir.Size = New System.Drawing.Size(130, 24)
        Me.chkComprimir.TabIndex = 3
        Me.chkComprimir.TabStop = False
        Me.chkComprimir.Text = "Comprimir datos"
        Me.ToolTip1.SetToolTip(Me.chkComprimir, "Comprime los datos en un fichero ZIP")
        '
        'chkConfig
        '
        Me.chkConfig.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfig.Location = New System.Drawing.Point(242, 21)
        Me.chkConfig.Name = "chkConfig"
        Me.chkConfig.Size = New System.Drawing.Size(196, 24)
        Me.chkConfig.TabIndex = 2
        Me.chkConfig.TabStop = False
        Me.chkConfig.Text = "Copiar ficheros de configuración"
        Me.ToolTip1.SetToolTip(Me.chkConfig, "Guarda los ficheros de configuración en la copia de seguridad")
        '
        'chkSubcarpetas
        '
        Me.chkSubcarpetas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkSubcarpetas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubcarpetas.Location = New System.Drawing.Point(22, 21)
        Me.chkSubcarpetas.Name = "chkSubcarpetas"
        Me.chkSubcarpetas.Size = New System.Drawing.Size(187, 24)
        Me.chkSubcarpetas.TabIndex = 0
        Me.chkSubcarpetas.TabStop = False
        Me.chkSubcarpetas.Text = "Copiar subcarpetas de Datos"
        Me.ToolTip1.SetToolTip(Me.chkSubcarpetas, "Guarda las carpetas que se encuentren dentro de Datos")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtNom)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(7, 325)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(460, 54)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Etiqueta de la copia de seguridad"
        '
        'txtNom
        '
        Me.txtNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNom.Location = New System.Drawing.Point(10, 24)
        Me.txtNom.MaxLength = 50
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(441, 20)
        Me.txtNom.TabIndex = 0
        Me.txtNom.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNom, "Etiqueta con la que se almacenará la copia de seguridad")
        '
        'btnAceptar
        '
        Me.btnAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(150, 395)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(79, 23)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnAceptar, "Realiza la copia de seguridad")
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(246, 395)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(79, 23)
        Me.btnCancelar.TabIndex = 5
        Me.btnCancelar.Text = "Cancelar "
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnCancelar, "Cancela el proceso")
        '
        'frmHacerCopias
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(474, 429)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHacerCopias"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hacer copias de seguridad"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
