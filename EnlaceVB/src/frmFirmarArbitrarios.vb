''' <summary>
''' A form that signs one file with a certificate through the DLL's A_Firmar, writing the result
''' next to the input with ".firm" appended. The constructor receives the certificate path, config
''' path, file to sign and an optional password. When a usable password arrives, the form runs
''' unattended: on activation it hides, signs and exits the application. Otherwise the user picks a
''' certificate, types the password and presses the sign button.
''' </summary>
Public Class frmFirmarArbitrarios

    Friend cFicFirmar As String = ""
    Friend cFicFirmado As String = ""
    Friend cFicCfg As String = ""
    Friend cPassCert As String = ""
    Friend lClaveAutomatica As Boolean = False

    Public Sub New(ByVal cCert As String, ByVal cIni As String, ByVal cFFirmar As String, ByVal cClave As String)
        MyBase.New()

        'Llamada necesaria para el diseñador.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        txtCertificado.Text = cCert
        Me.cFicCfg = cIni
        Me.cFicFirmar = cFFirmar.Trim
        ' For example, " datos.xml " becomes "datos.xml.firm".
        Me.cFicFirmado = cFFirmar.Trim & ".firm"
        ' Chr(255) or a blank value means no password was passed, so the form stays interactive.
        If cClave <> Chr(255) And cClave.Trim <> "" Then
            txtPass.Text = cClave
            lClaveAutomatica = True
        End If
        If txtCertificado.Text <> "" Then
            Me.ActiveControl = txtPass
        End If
    End Sub

    Private Sub frmFirmarArbitrarios_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If lClaveAutomatica Then
            Me.Visible = False
            Call btnFirmar_Click(btnFirmar, e)
            ' Clearing the flag keeps a later Activated event from signing again.
            lClaveAutomatica = False
            Application.Exit()
        End If
    End Sub

    Private Sub btnFirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirmar.Click
        Principal.InicializaDLL()
        ' Principal.InicializaDLL is called just before this, on every attempt; any nonzero return
        ' is an error code that MensajeDLL turns into text.
        Dim nError As Integer = DLLImports.A_Firmar(Me.cFicCfg, Me.cFicFirmar, Me.cFicFirmado, txtCertificado.Text, txtPass.Text, True, Me.cFicFirmar, False)
        If nError <> 0 Then
            Dim cMsg As String = DLLImports.MensajeDLL(nError)
            MessageBox.Show(cMsg, "Firma Digital", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            ' In unattended mode a failure also ends the application, while the interactive form
            ' stays open for another try.
            If Me.lClaveAutomatica Then
                Me.Close()
                Me.Dispose()
                Application.Exit()
            End If
        Else
            MessageBox.Show("El fichero se ha firmado correctamente.", "Firma Digital", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub btnBuscarCert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscarCert.Click
        oDlgBuscarCert.Filter = "Intercambio de información personal (*.pfx, *.p12)|*.pfx;*.p12|X.509 Certificado (*.cer, *.crt)|*.cer;*.crt|PKCS#7 Certificados (*.p7b)|*.p7b|Todos los archivos (*.*)|*.*"
        If oDlgBuscarCert.ShowDialog = DialogResult.OK Then
            txtCertificado.Text = oDlgBuscarCert.FileName
            txtPass.Focus()
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
