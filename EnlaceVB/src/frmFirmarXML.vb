' Signs an XML file in place with a certificate file and its password through the imported
' A_Firmar_XML function, driven by a configuration file path. The parameterized constructor stores
' the configuration and XML paths and, when a usable key is passed, marks an automatic run. The
' Activated handler then hides the form, calls the sign handler itself and exits the application.
' The sign handler moves the original XML aside to TempXml.xml in the working directory and signs
' from that copy back to the original path.
Imports EnlaceVB.DLLImports

Partial Public Class frmFirmarXML

    Public Sub New(ByVal cCert As String, ByVal cFicCFG As String, ByVal cFicXML As String, ByVal cClave As String)
       Me.New()
       cFicCfgFirma = cFicCFG
       cFicXMLFirma = cFicXML
       txtCertificado.Text = cCert
       ' A key equal to Chr(255) or made only of spaces counts as absent, so the user must type
       ' the password and no automatic run happens.
       If cClave <> Chr(255) And cClave.Trim <> "" Then
          txtPass.Text = cClave
          lClaveAutomatica = True
       End If
       If txtCertificado.Text <> "" Then Me.ActiveControl = txtPass
    End Sub


    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Friend cTipoFirma As Char = "X"c
    Friend cFicCfgFirma As String = ""
    Friend cFicXMLFirma As String = ""
    Friend lClaveAutomatica As Boolean = False

    Private Sub frmFirmarXML_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
       ' Clearing the flag stops a later activation from signing again; the application ends after
       ' the attempt whatever its outcome.
       If lClaveAutomatica Then
          Me.Visible = False
          btnFirmar_Click(btnFirmar, e)
          lClaveAutomatica = False
          Application.Exit()
       End If
    End Sub

    Private Sub btnFirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirmar.Click
       Dim cTempXml As String = "TempXml.xml"
       Dim nRet As Integer, cRet As String
       ' Automatic runs skip the confirmation question.
       If Not lClaveAutomatica Then
          If MessageBox.Show("¿ Desea firmar el fichero ?", "Firma Digital", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                             MessageBoxDefaultButton.Button1) = DialogResult.No Then Exit Sub
       End If
       Call Principal.InicializaDLL(cFicCfgFirma)
       If Not System.IO.File.Exists(cFicCfgFirma) Then Call Principal.GeneraIniFirma(cFicCfgFirma)
       ' File.Copy throws when the target already exists, so a leftover copy is removed first.
       If System.IO.File.Exists(cTempXml) Then System.IO.File.Delete(cTempXml)
       System.IO.File.Copy(cFicXMLFirma, cTempXml)
       ' From here until the call returns, TempXml.xml holds the only copy of the data.
       System.IO.File.Delete(cFicXMLFirma)
       nRet = A_Firmar_XML(cFicCfgFirma, cTempXml, cFicXMLFirma, txtCertificado.Text, txtPass.Text)
       ' A nonzero code means failure: the saved copy goes back to the original path, and
       ' MensajeDLL turns the code into the warning text.
       If nRet <> 0 Then
          System.IO.File.Copy(cTempXml, cFicXMLFirma)
          cRet = MensajeDLL(nRet)
          MessageBox.Show(cRet, "Firma Digital", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          ' Only automatic runs end the application here; interactively the form stays open for
          ' another try.
          If lClaveAutomatica Then
             Me.Close()
             Me.Dispose()
             Application.Exit()
          End If
       Else
          System.IO.File.Delete(cTempXml)
          MessageBox.Show("El fichero se ha firmado correctamente.", "Firma Digital", MessageBoxButtons.OK, MessageBoxIcon.Information, _
                          MessageBoxDefaultButton.Button1)
          Me.Close()
          Me.Dispose()
       End If
    End Sub

    Private Sub btnBuscarCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarCert.Click
       oDlgBuscarCert.Filter = "Intercambio de información personal (*.pfx, *.p12)|*.pfx;*.p12" & _
                               "|X.509 Certificado (*.cer, *.crt)|*.cer;*.crt" & _
                               "|PKCS#7 Certificados (*.p7b)|*.p7b" & _
                               "|Todos los archivos (*.*)|*.*"
       If oDlgBuscarCert.ShowDialog = Windows.Forms.DialogResult.OK Then
          txtCertificado.Text = oDlgBuscarCert.FileName
          txtPass.Focus()
       End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
       Me.Close()
       Me.Dispose()
    End Sub
End Class
