Imports EnlaceVB

''' <summary>
''' Signing and verifying through the windows, with the ESecure_DLL stand-in and a PKCS#12 made by
''' the openssl command.
''' </summary>
Public Class Firma
    Inherits ConCarpeta

    ''' <summary>
    ''' The password the PKCS#12 is exported with; any other password, such as "otra", is expected
    ''' to be rejected.
    ''' </summary>
    Private Const CLAVE As String = "secreto"
    Private ReadOnly cCert As String
    Private ReadOnly cIni As String

    Public Sub New()
        cCert = Fichero("cert.pfx")
        cIni = Fichero("firma.ini")
        ' -nodes leaves the private key unencrypted, so the export below can read it without
        ' asking for a password.
        Openssl("req -x509 -newkey rsa:2048 -nodes -keyout clave.pem -out cert.pem -days 30 -subj ""/CN=Ana Firmante""")
        Openssl("pkcs12 -export -in cert.pem -inkey clave.pem -out cert.pfx -passout pass:" & CLAVE)
    End Sub

    Private Sub Openssl(ByVal cArgumentos As String)
        ' Standard error is redirected and then read to its end before WaitForExit, so a full pipe
        ' cannot stall openssl; the openssl command must be on the PATH.
        Dim oInfo As New ProcessStartInfo("openssl", cArgumentos) With {.WorkingDirectory = cCarpeta, .UseShellExecute = False, .RedirectStandardError = True}
        Using oProceso As Process = Process.Start(oInfo)
            oProceso.StandardError.ReadToEnd()
            oProceso.WaitForExit()
            Assert.Equal(0, oProceso.ExitCode)
        End Using
    End Sub

    ''' <summary>
    ''' Opens the verify window and closes it at once, then returns it so that its labels can still
    ''' be read; cTipo is "P" for a PDF, "X" for an XML file and "A" for a signature kept next to
    ''' the document.
    ''' </summary>
    Private Function Verifica(ByVal cTipo As Char, ByVal cDocumento As String, Optional ByVal cFirma As String = "") As frmVerificarFirma
        Verifica = New frmVerificarFirma(cIni, cTipo, cDocumento, cFirma)
        Dim oVentana As frmVerificarFirma = Verifica
        Ejecuta(oVentana, Sub() oVentana.Close())
    End Function

    <Fact()>
    Public Sub FirmarPDF_al_pulsar_Firmar_firma_el_PDF_y_VerificarFirma_lo_da_por_bueno()
        Dim cPdf As String = Fichero("doc.pdf", "%PDF-1.4" & vbLf & "%%EOF" & vbLf)
        ' Chr(255) as the last argument makes the window ask for the password, while passing CLAVE
        ' signs at once, as the next test shows.
        Dim oVentana As New frmFirmarPDF(cCert, cIni, "José García", "Aprobación", "jose@ejemplo.es", "Logroño", cPdf, Chr(255))
        Dim cTextos As String = ""
        Ejecuta(oVentana, Sub()
                              oVentana.txtPass.Text = "otra"
                              oVentana.btnFirmar.PerformClick()
                              ' Read after a failed attempt, so the fields are shown to keep what
                              ' the constructor was given; txtDireccion shows the sixth argument,
                              ' not the fifth.
                              cTextos = String.Join("|", oVentana.txtAutor.Text, oVentana.txtRazon.Text, oVentana.txtDireccion.Text)
                              oVentana.txtPass.Text = CLAVE
                              oVentana.btnFirmar.PerformClick()
                          End Sub)
        ' Each click first asks for confirmation, and the wrong password gives its error before
        ' the second try.
        Assert.Equal({"¿ Desea firmar el fichero ?", "-7955 - Contraseña no válida", "¿ Desea firmar el fichero ?", "El fichero se ha firmado correctamente."}, Mensajes)
        Assert.Equal("José García|Aprobación|Logroño", cTextos)

        Dim oVerifica As frmVerificarFirma = Verifica("P"c, cPdf)
        Assert.Equal("0 - Firma válida", oVerifica.lblResultado.Text)
        Assert.Contains("Firmante=""Ana Firmante"" Autor=""José García"" Razon=""Aprobación"" Contacto=""jose@ejemplo.es"" Ubicacion=""Logroño""", oVerifica.lblXML.Text)
    End Sub

    <Fact()>
    Public Sub FirmarPDF_con_la_clave_en_la_linea_de_ordenes_firma_sin_preguntar_y_conserva_el_documento()
        Dim cOriginal As String = "%PDF-1.4" & vbLf & "%%EOF" & vbLf
        Dim cPdf As String = Fichero("doc.pdf", cOriginal)
        Ejecuta(New frmFirmarPDF(cCert, cIni, "Ana", "", "", "", cPdf, CLAVE))
        Assert.Equal({"El fichero se ha firmado correctamente."}, Mensajes)
        ' The signature is appended after a newline, and the original bytes stay as the prefix.
        Assert.StartsWith(cOriginal & vbLf & "%Firma-Autor: Ana", File.ReadAllText(cPdf))
    End Sub

    <Fact()>
    Public Sub FirmarPDF_con_clave_erronea_avisa_y_deja_el_PDF_como_estaba()
        Dim cPdf As String = Fichero("doc.pdf", "%PDF-1.4")
        Ejecuta(New frmFirmarPDF(cCert, cIni, "Ana", "", "", "", cPdf, "otra"))
        Assert.Equal({"-7955 - Contraseña no válida"}, Mensajes)
        ' A rejected password leaves the PDF exactly as it was.
        Assert.Equal("%PDF-1.4", File.ReadAllText(cPdf))
    End Sub

    <Fact()>
    Public Sub FirmarXML_firma_el_fichero_en_su_sitio_y_VerificarFirma_lo_da_por_bueno()
        Dim cXml As String = Fichero("doc.xml", "<?xml version=""1.0""?><factura><total>10</total></factura>")
        Dim oVentana As New frmFirmarXML(cCert, cIni, cXml, Chr(255))
        Ejecuta(oVentana, Sub()
                              oVentana.txtPass.Text = CLAVE
                              oVentana.btnFirmar.PerformClick()
                          End Sub)
        Assert.Equal({"¿ Desea firmar el fichero ?", "El fichero se ha firmado correctamente."}, Mensajes)
        ' The signature is expected as a FirmaCMS element of hex digits just before the root
        ' element's closing tag, with nothing else changed.
        Assert.Matches("^<\?xml version=""1.0""\?><factura><total>10</total><FirmaCMS Firmante=""Ana Firmante"">[0-9a-f]+</FirmaCMS></factura>$", File.ReadAllText(cXml))
        ' The relative name is looked up in the working folder, where the window's temporary XML
        ' must not be left behind.
        Assert.False(File.Exists("TempXml.xml"))

        Assert.Equal("0 - Firma correcta", Verifica("X"c, cXml).lblResultado.Text)
    End Sub

    <Fact()>
    Public Sub FirmarXML_si_falla_la_firma_devuelve_el_original()
        ' A folder name with a non-ASCII letter, and content that is not XML, so the signing
        ' fails.
        Dim cXml As String = Fichero("año/doc.xml", "sin etiquetas")
        Dim oVentana As New frmFirmarXML(cCert, cIni, cXml, Chr(255))
        Ejecuta(oVentana, Sub()
                              oVentana.txtPass.Text = CLAVE
                              oVentana.btnFirmar.PerformClick()
                              oVentana.Close()
                          End Sub)
        Assert.Equal({"¿ Desea firmar el fichero ?", "-1111 - Error al carga XML"}, Mensajes)
        Assert.Equal("sin etiquetas", File.ReadAllText(cXml))
    End Sub

    ''' <summary>FirmarArbitrarios, which reads an options file that is already there.</summary>
    Private Function FirmaArbitrario(ByVal cDocumento As String) As String
        ' The options file is generated before the window opens, because frmFirmarArbitrarios
        ' reads it rather than writing it.
        Principal.GeneraIniFirma(cIni)
        Ejecuta(New frmFirmarArbitrarios(cCert, cIni, cDocumento, CLAVE))
        Assert.Equal({"El fichero se ha firmado correctamente."}, Mensajes)
        ' The signature is written next to the document under the same name plus ".firm".
        Return cDocumento & ".firm"
    End Function

    <Fact()>
    Public Sub FirmarArbitrarios_deja_la_firma_al_lado_y_VerificarFirma_la_da_por_buena()
        Dim cDoc As String = Fichero("datos.bin", "cualquier contenido")
        Dim cFirma As String = FirmaArbitrario(cDoc)
        Assert.True(File.Exists(Fichero("datos.bin.firm")))
        Dim oVerifica As frmVerificarFirma = Verifica("A"c, cDoc, cFirma)
        Assert.Equal("0 - Firma válida", oVerifica.lblResultado.Text)
        Assert.Contains("Firmante=""Ana Firmante""", oVerifica.lblXML.Text)
    End Sub

    <Fact()>
    Public Sub VerificarFirma_de_un_documento_cambiado_tras_firmarlo_avisa_de_falsificacion()
        Dim cDoc As String = Fichero("datos.bin", "cualquier contenido")
        Dim cFirma As String = FirmaArbitrario(cDoc)
        ' One added byte changes the document's hash, so the signature made before no longer
        ' matches it.
        File.AppendAllText(cDoc, "!")
        Dim oVerifica As frmVerificarFirma = Verifica("A"c, cDoc, cFirma)
        Assert.Equal({"-8205 - Hash de firma inválida. Posible falsificación del fichero"}, Mensajes)
        Assert.StartsWith("-8205 - Firma no válida", oVerifica.lblResultado.Text)
    End Sub

    <Fact()>
    Public Sub VerificarFirma_de_un_PDF_sin_firmar_dice_que_no_esta_firmado()
        ' A PDF that was never signed gives a message and a result text that differ.
        Dim oVerifica As frmVerificarFirma = Verifica("P"c, Fichero("doc.pdf", "%PDF-1.4"))
        Assert.Equal({"5 - Documento ni firmado ni encriptado"}, Mensajes)
        Assert.Equal("5 - El documento no está firmado.", oVerifica.lblResultado.Text)
    End Sub
End Class
