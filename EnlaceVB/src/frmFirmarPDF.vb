''' <summary>
''' A Windows form that gathers a certificate path, password and signature details, then signs a PDF
''' through external DLL calls. The parameterized constructor prefills the fields. A usable password
''' sets an automatic flag, and on activation that flag hides the form, runs the signing handler
''' directly and exits the application. The signing handler initializes the DLL with the
''' configuration path, creates that file if it is absent, calls the signer and reports the result.
''' Success always closes the form and ends the application, while interactive use first asks for
''' confirmation.
''' </summary>
Public Class frmFirmarPDF

    Public Sub New( _
        ByVal cCert As String, _
        ByVal cFicIni As String, _
        ByVal cAutor As String, _
        ByVal cRazon As String, _
        ByVal cContacto As String, _
        ByVal cDireccion As String, _
        ByVal cFicPDF As String, _
        ByVal cClave As String)

        ' Chaining to the parameterless constructor runs InitializeComponent first, so the text
        ' boxes exist before they are filled.
        Me.New()

        txtCertificado.Text = cCert
        cFicCfgFirma = cFicIni
        txtAutor.Text = cAutor
        txtRazon.Text = cRazon
        txtContacto.Text = cContacto
        txtDireccion.Text = cDireccion
        cFicPDFFirma = cFicPDF
        ' Only a non-blank password other than Chr(255) enables unattended signing; for example, "
        ' " trims to "" and leaves the form interactive.
        If cClave <> Chr(255) And cClave.Trim <> "" Then
            txtPass.Text = cClave
            lClaveAutomatica = True
        End If
        ' When a certificate is already given, the caret starts in the password box.
        If txtCertificado.Text <> "" Then
            Me.ActiveControl = txtPass
        End If
    End Sub

    Sub New()

        MyBase.New()

        'Llamada necesaria para el diseñador.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Variables locales"

    Friend cFicCfgFirma As String = ""
    Friend cFicPDFFirma As String = ""
    ''' <summary>
    ''' Set only by the constructor, and read by the Activated and Click handlers to skip the
    ''' confirmation prompt.
    ''' </summary>
    Friend lClaveAutomatica As Boolean = False

#End Region


#Region "Métodos"
    Private Sub frmFirmarPDF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If lClaveAutomatica = True Then
            Me.Visible = False
            ' The flag is still True here, so the handler skips its Yes/No prompt.
            Call Me.btnFirmar_Click(Me.btnFirmar, e)
            lClaveAutomatica = False
            System.Windows.Forms.Application.Exit()
        End If
    End Sub
    Private Sub btnFirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirmar.Click

        If lClaveAutomatica = False Then
            If MessageBox.Show("¿ Desea firmar el fichero ?", "Firma Digital", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                Exit Sub
            End If
        End If

        ' The DLL is initialized with the configuration path before checking whether that file
        ' exists.
        Call Principal.InicializaDLL(cFicCfgFirma)

        If System.IO.File.Exists(cFicCfgFirma) = False Then
            Call Principal.GeneraIniFirma(cFicCfgFirma)
        End If

        Dim nError As Integer
        ' A zero result means success, and any other value is an error code passed to MensajeDLL.
        nError = DLLImports.Firmar_Cert( _
                    cFicCfgFirma, _
                    cFicPDFFirma, _
                    txtCertificado.Text, txtPass.Text, txtAutor.Text, txtRazon.Text, txtContacto.Text, txtDireccion.Text, _
                    0, "", False)

        Dim cMensaje As String

        If nError <> 0 Then
            cMensaje = DLLImports.MensajeDLL(nError)
            MessageBox.Show(cMensaje, "Firma Digital", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            ' An interactive failure leaves the form open for another attempt, while an automatic
            ' failure ends the application.
            If lClaveAutomatica = True Then
                Me.Close()
                Me.Dispose()
                System.Windows.Forms.Application.Exit()
            End If
        Else
            MessageBox.Show("El fichero se ha firmado correctamente.", "Firma Digital", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Me.Close()
            Me.Dispose()
            System.Windows.Forms.Application.Exit()
        End If

        ' Clearing the flag makes any later manual click ask for confirmation again.
        lClaveAutomatica = False

    End Sub
    ''' <summary>
    ''' Enter in any input box only moves focus to the sign button, so it does not sign immediately.
    ''' </summary>
    Private Sub IntroEnCajas(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPass.KeyDown, txtCertificado.KeyDown, txtAutor.KeyDown, txtRazon.KeyDown, txtContacto.KeyDown, txtDireccion.KeyDown

        If e.KeyCode = Keys.Enter Then
            Me.btnFirmar.Focus()
        End If

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        ' Cancel closes the form without calling Application.Exit.
        Me.Close()

    End Sub

    Private Sub btnBuscarCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarCert.Click
        Me.oDlgBuscarCert.Filter = "Intercambio de información personal (*.pfx, *.p12)|*.pfx;*.p12|X.509 Certificado (*.cer, *.crt)|*.cer;*.crt|PKCS#7 Certificados (*.p7b)|*.p7b|Todos los archivos (*.*)|*.*"

        If Me.oDlgBuscarCert.ShowDialog() = DialogResult.OK Then
            Me.txtCertificado.Text = Me.oDlgBuscarCert.FileName
            Me.txtPass.Focus()
        End If

    End Sub
    Private Sub frmFirmarPDF_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load

    End Sub
#End Region
End Class
