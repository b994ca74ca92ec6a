Partial Class frmIntercambio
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

    Friend WithEvents lblTabla As System.Windows.Forms.Label
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents oBarra As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnComenzar As System.Windows.Forms.Button
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique utilizando el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmIntercambio))
        Me.lblTabla = New System.Windows.Forms.Label
        Me.oBarra = New System.Windows.Forms.ProgressBar
        Me.btnComenzar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblTabla
        '
        Me.lblTabla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabla.Location = New System.Drawing.Point(16, 16)
        Me.lblTabla.Name = "lblTabla"
        Me.lblTabla.Size = New System.Drawing.Size(201, 16)
        Me.lblTabla.TabIndex = 4
        Me.lblTabla.Text = "Conecte el PDA y pulse comenzar"
        Me.lblTabla.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'oBarra
        '
        Me.oBarra.Location = New System.Drawing.Point(32, 40)
        Me.oBarra.Maximum = 300
        Me.oBarra.Name = "oBarra"
        Me.oBarra.Size = New System.Drawing.Size(176, 16)
        Me.oBarra.TabIndex = 5
        '
        'btnComenzar
        '
        Me.btnComenzar.Location = New System.Drawing.Point(40, 64)
        Me.btnComenzar.Name = "btnComenzar"
        Me.btnComenzar.TabIndex = 6
        Me.btnComenzar.Text = "Comenzar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(125, 64)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.TabIndex = 7
        Me.btnCancelar.Text = "Cancelar"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'frmIntercambio
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(240, 90)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnComenzar)
        Me.Controls.Add(Me.lblTabla)
        Me.Controls.Add(Me.oBarra)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIntercambio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importacion"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
