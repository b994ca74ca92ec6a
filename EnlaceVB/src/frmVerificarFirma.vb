' Checks the signature of a file through an external signing library and shows the library's XML
' report and a result line. The constructors store the config path, a one-character file type, the
' file to check and, for detached signatures, the signature file, and keep the form hidden. The
' first Activated event runs the check, then shows the form. For the "P" and "A" types,
' BuscaValidezDeLaFirma pulls the validity text out of the report.
Option Strict Off
Option Explicit On 
Public Class frmVerificarFirma

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' cPDFXML selects the check: "P" for PDF, "X" for embedded XML, "A" for a detached signature
    ''' read from cFirm. Any other value runs no check.
    ''' </summary>
    Public Sub New(ByVal cFicCfg As String, ByVal cPDFXML As Char, ByVal cFic As String, ByVal cFirm As String)
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        cFicCfgFirma = cFicCfg
        cTipFic = cPDFXML
        cFicVer = cFic
        cFicFirm = cFirm
        Me.Visible = False
    End Sub
    Public Sub New(ByVal cFicCfg As String, ByVal cPDFXML As Char, ByVal cFic As String)
        ' Passes an empty signature file, which only the "A" branch reads.
        Me.New(cFicCfg, cPDFXML, cFic, "")

    End Sub
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

#Region "Declaraciones"

#End Region

    Friend cTipFic As Char
    Friend cFicVer As String
    Friend cFicCfgFirma As String = ""
    Friend cFicFirm As String = ""
    ''' <summary>
    ''' Activated fires again whenever the form regains focus, for example after a warning
    ''' MessageBox closes. This flag keeps the check to a single run.
    ''' </summary>
    Friend lYaHeVerificado As Boolean = False

#Region "Procedimientos"

    Private Sub frmVerificarFirma_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Dim cBuffer() As Byte, lRet As Integer, nMBuffer As Integer

        If lYaHeVerificado Then
            Exit Sub
        End If
        lYaHeVerificado = True

        Me.lblFichero.Text = cFicVer
        Me.lblFichero.Refresh()
        Principal.InicializaDLL()

        'comprobamos que el fichero existe y si no lo creamos
        If Not System.IO.File.Exists(cFicCfgFirma) Then
            Principal.GeneraIniFirma(cFicCfgFirma)
        End If

        ' &H800 is 2048, and ReDim with that upper bound gives 2049 bytes.
        nMBuffer = &H800
        ReDim cBuffer(nMBuffer)

        If cTipFic = "P" Then ' PDF
            lRet = DLLImports.Verificar(cFicCfgFirma, cFicVer, "", "", "", cBuffer, nMBuffer)
            If lRet <> 0 Then
                MessageBox.Show(DLLImports.MensajeDLL(lRet), "Verificacion de firma", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Focus()
            End If
            ' Decodes the whole buffer, trailing bytes included. A report is assumed only if the
            ' text starts with the XML declaration.
            Me.lblXML.Text = System.Text.Encoding.Default.GetString(cBuffer, 0, cBuffer.Length)
            If Not Me.lblXML.Text.StartsWith("<?xml version") Then
                Me.lblResultado.Text = lRet.ToString + " - El documento no está firmado."
            Else
                Me.lblResultado.Text = lRet.ToString + " - " + BuscaValidezDeLaFirma(Me.lblXML.Text)
            End If

        ElseIf cTipFic = "X" Then ' xml embebido
            lRet = DLLImports.A_Verificar_XML(cFicCfgFirma, cFicVer, "", "", cBuffer, nMBuffer)
            If lRet <> 0 Then
                MessageBox.Show(DLLImports.MensajeDLL(lRet), "Verificacion de firma", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Focus()
            End If
            Me.lblXML.Text = System.Text.Encoding.Default.GetString(cBuffer, 0, cBuffer.Length)
            ' Here success rests only on a zero return code; the report is not parsed.
            Me.lblResultado.Text = lRet.ToString
            If lRet = 0 Then
                Me.lblResultado.Text += " - Firma correcta"
            End If
        ElseIf cTipFic = "A" Then ' xades
            lRet = DLLImports.A_Verificar_Separado(cFicCfgFirma, cFicFirm, cFicVer, "", "", cBuffer, nMBuffer)
            If lRet <> 0 Then
                MessageBox.Show(DLLImports.MensajeDLL(lRet), "Verificacion de firma", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Focus()
            End If
            Me.lblXML.Text = System.Text.Encoding.Default.GetString(cBuffer, 0, cBuffer.Length)
            If Not Me.lblXML.Text.StartsWith("<?xml version") Then
                Me.lblResultado.Text = lRet.ToString + " - El documento no está firmado."
            Else
                Me.lblResultado.Text = lRet.ToString + " - " + BuscaValidezDeLaFirma(Me.lblXML.Text)
            End If

        End If

        ' Lets the updated labels repaint before the form is shown.
        Application.DoEvents()

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Returns "" if the marker is absent. Otherwise it starts 20 characters past the marker's
    ''' start and increments before each read. For Validez_de_la_firma="Valida", the 19-character
    ''' marker, the "=" and the opening quote are skipped, and characters up to the next quote give
    ''' "Valida".
    ''' </summary>
    Private Function BuscaValidezDeLaFirma(ByVal cXML As String) As String

        Dim iPos As Integer, cValidez As String = ""
        Dim X As Char

        If cXML.IndexOf("Validez_de_la_firma") < 0 Then Return cValidez
        iPos = cXML.IndexOf("Validez_de_la_firma") + 20
        Do
            iPos += 1
            X = cXML.Substring(iPos, 1)
            If X = """"c Then
                Exit Do
            End If
            cValidez += X
        Loop ' del While que siempre se cumple.
        Return cValidez
    End Function

#End Region

End Class
