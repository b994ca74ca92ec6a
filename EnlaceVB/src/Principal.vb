Imports System.Configuration
Imports System.IO
''' <summary>
''' The program's start and the members the forms share: the settings, the program's folder, the
''' number helpers and the set-up of the signing library.
''' </summary>
Public Module Principal

#Region "Configuración"

    ' Filled by Main from the appSettings of the program's .config file.
    Public cRutaGestplus As String = ""
    Public lEsVersion9 As Boolean = False
    Public cCfgFicheroListaGrabar As String = ""
    Public cCfgFicheroEstructura As String = ""
    Public cCfgFicheroListaEmpresas As String = ""

#End Region

    Private aArgumentos() As String

    ''' <summary>
    ''' The first argument names the window; the rest are its constructor's parameters, in order.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        CargaConfiguracion()
        aArgumentos = Environment.GetCommandLineArgs()

        Dim oVentana As Form
        Select Case Argumento(1)
            Case "FirmarPDF"
                oVentana = New frmFirmarPDF(Argumento(2), Argumento(3), Argumento(4), Argumento(5), Argumento(6), Argumento(7), Argumento(8), Argumento(9))
            Case "FirmarXML"
                oVentana = New frmFirmarXML(Argumento(2), Argumento(3), Argumento(4), Argumento(5))
            Case "FirmarArbitrarios"
                oVentana = New frmFirmarArbitrarios(Argumento(2), Argumento(3), Argumento(4), Argumento(5))
            Case "VerificarFirma"
                oVentana = New frmVerificarFirma(Argumento(2), Argumento(3), Argumento(4), Argumento(5))
            Case "Grabar"
                If Argumento(2) = "" Then
                    oVentana = New frmGrabar()
                Else
                    oVentana = New frmGrabar(Argumento(2).ToUpper = "S", Argumento(3))
                End If
            Case "HacerCopias"
                oVentana = New frmHacerCopias()
            Case "Restaurar"
                oVentana = New frmRestaurar()
            Case Else
                MessageBox.Show("Indique la ventana: FirmarPDF, FirmarXML, FirmarArbitrarios, VerificarFirma, Grabar, HacerCopias o Restaurar", _
                                "EnlaceVB", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
        End Select
        Application.Run(oVentana)
    End Sub

    ''' <summary>
    ''' A missing argument is blank, which the forms take as none given.
    ''' </summary>
    Private Function Argumento(ByVal i As Integer) As String
        If i < aArgumentos.Length Then Return aArgumentos(i)
        Return ""
    End Function

    Private Sub CargaConfiguracion()
        Dim oCfg As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        cRutaGestplus = oCfg("RutaGestplus")
        If cRutaGestplus = "" Then cRutaGestplus = AppPath()
        ' The forms append "DATOS\" to it.
        If Not cRutaGestplus.EndsWith("\") And Not cRutaGestplus.EndsWith("/") Then cRutaGestplus &= "\"
        lEsVersion9 = CBool(oCfg("EsVersion9"))
        cCfgFicheroListaGrabar = RutaFichero(oCfg("FicheroListaGrabar"))
        cCfgFicheroEstructura = RutaFichero(oCfg("FicheroEstructura"))
        cCfgFicheroListaEmpresas = RutaFichero(oCfg("FicheroListaEmpresas"))
    End Sub

    ''' <summary>
    ''' A relative name is taken under the program's folder.
    ''' </summary>
    Private Function RutaFichero(ByVal cFichero As String) As String
        If Path.IsPathRooted(cFichero) Then Return cFichero
        Return AppPath() & cFichero
    End Function

    ''' <summary>
    ''' The program's folder, ending in "\" like every path the forms build (MONO_IOMAP maps it
    ''' under Mono).
    ''' </summary>
    Public Function AppPath() As String
        Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c) & "\"
    End Function

    ''' <summary>
    ''' The number as text, zero-padded to nLen digits: Num_For(3, 2) = "03".
    ''' </summary>
    Public Function Num_For(ByVal n As Double, ByVal nLen As Integer) As String
        Return Format(n, New String("0"c, nLen))
    End Function

    Public Function MathRound(ByVal n As Double, ByVal nDec As Integer) As Double
        Return Math.Round(n, nDec, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' How many times cCaracter occurs in cCadena.
    ''' </summary>
    Public Function CuentaChar(ByVal cCadena As String, ByVal cCaracter As Char) As Integer
        Dim nVeces As Integer = 0
        For Each c As Char In cCadena
            If c = cCaracter Then nVeces += 1
        Next
        Return nVeces
    End Function

#Region "Librería de firma"

    Public Sub InicializaDLL(Optional ByVal cIni As String = "")
        DLLImports.Inicializar_INI(cIni)
    End Sub

    ''' <summary>
    ''' Writes the default signing options into cIni.
    ''' </summary>
    Public Sub GeneraIniFirma(ByVal cIni As String)
        DLLImports.guarda_opciones_predefinidas(cIni)
    End Sub

#End Region

End Module
