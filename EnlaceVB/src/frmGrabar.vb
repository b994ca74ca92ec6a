Imports System.IO
Public Class frmGrabar

    ' Instancias a clases de NERO
    Friend WithEvents nero As New NEROLib.Nero
    Friend WithEvents drive As NEROLib.NeroDrive
    ' Instancia a colección de unidades de grabación disponibles
    Friend drives As NEROLib.INeroDrives
    ' Instancia a objeto que permite grabar estructura de carpetas
    Friend folder As NEROLib.INeroFolder
    ' Array de string para guardar lista de archivos
    Friend aFiles As String()
    ' Array para guardar la estructura de carpeta
    Friend aFolder As String()
    ' Variable que indica si se realiza una grabación de legalización o un grabación normal
    Friend lLegalizar As Boolean = False
    ' Nombre de la etiqueta para disco de CD
    Friend cEtiqueta As String = ""

    Public Sub New()
        Me.New(False, "Disco")
    End Sub
    ''' <summary>
    ''' lCerrarCD = False sets lLegalizar, and Load then forces and locks "Cerrar CD". True leaves
    ''' that choice to the user. An empty label becomes "Disco".
    ''' </summary>
    Public Sub New(ByVal lCerrarCD As Boolean, ByVal cEti As String)
        MyBase.New()
        ' Inicializamos el formulario
        lLegalizar = Not (lCerrarCD)
        cEtiqueta = cEti
        If cEtiqueta = "" Then
            cEtiqueta = "Disco"
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ' Procedimiento que se ejecuta al cargar el formulario
    Private Sub frmGrabar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Deshabilitamos el botón grabar
        btnGrabar.Enabled = False
        ' Marcamos el check de cerrar cd
        If lLegalizar Then
            chkCerrarCD.Checked = True
            chkCerrarCD.Enabled = False
        Else
            chkCerrarCD.Checked = False
            chkCerrarCD.Enabled = True
        End If


        'Mostramos las unidades disponibles
        CargaUnidades()

        'Obtenemos la estructura de ficheros
        Dim aEstructura As String = BuscaFicherosParaGrabar()
        ' Each read adds a trailing "|", so Split always ends with an empty element. The loop
        ' below skips blank entries for this reason.
        aFiles = aEstructura.Split("|")
        ' This must run after aFiles is set. Without a structure file it builds one "\" entry per
        ' aFiles entry, so aFolder(i) stays paired with aFiles(i).
        aEstructura = BuscaEstructuraParaGrabar()
        aFolder = aEstructura.Split("|")

        ' Split of an empty string returns one empty element, so a missing or empty list shows up
        ' as aFiles(0) = "", not as Length 0.
        If aFiles.Length = 0 Or (aFiles.Length = 1 And aFiles(0) = "") Then
            MessageBox.Show("No existen ficheros para grabar", "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Grabar stays disabled unless at least one drive was found and a file was read.
        If drives.Count > 0 And aFiles.Length > 0 And aFiles(0) <> "" Then
            btnGrabar.Enabled = True
        End If

    End Sub
    Private Sub cmbUnidades_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUnidades.SelectedIndexChanged
        CargaVelocidades(cmbUnidades.SelectedIndex)
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
    Private Sub frmGrabar_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Dim nFich As NEROLib.NeroFile
        Dim flags As NEROLib.NERO_BURN_FLAGS
        Dim oISO As New NEROLib.NeroISOTrack

        'Comenzamos la grabación. Cambiamos el puntero
        Cursor.Current = Cursors.WaitCursor

        ' Si hemos de borrar el disco, primero lo borramos
        If chkBorrar.Checked Then
            Dim ddrive As NEROLib.INeroDrive = Unidad(CStr(cmbUnidades.SelectedItem))
            Dim oBorra As New frmBorraCDRW(ddrive)
            lblStatus.Text = "Borrando disco regrabable"
            oBorra.ShowDialog()
            oBorra.Dispose()
            oBorra = Nothing
            ddrive = Nothing
        End If


        Try
            'Obtenemos la estructura de carpetas
            folder = New NEROLib.NeroFolder

            HabilitarDesHabilitar(False)

            oISO.Name = cEtiqueta.Trim
            oISO.RootFolder = folder

            Dim i As Integer
            'Cargamos los ficheros a grabar
            For i = 0 To aFiles.Length - 1
                If aFiles(i).Trim <> "" Then
                    nFich = New NEROLib.NeroFile

                    ' The disc name is the part after the last backslash. A path without one uses
                    ' the whole string.
                    Dim aExploraRuta() As String = aFiles(i).Split("\")
                    nFich.Name = aExploraRuta(aExploraRuta.Length - 1)
                    nFich.SourceFilePath = aFiles(i)
                    'Añadimos el fichero a la estructura de carpeta que ha de grabarse
                    'obtenemos el número de backslash \
                    If aFolder(i) = "\" Then
                        ' Es fichero raiz
                        folder.Files.Add(nFich)
                    Else
                        ' Es fichero de carpeta
                        Dim aCarpetas() As String = aFolder(i).Split("\".ToCharArray, CuentaChar(aFolder(i).Trim, "\"))
                        Dim nFolder As NEROLib.NeroFolder
                        ' Comprobamos si existe la carpeta raiz de este fichero
                        If folder.Folders.Count = 0 Then
                            ' Creamos la carpeta raiz
                            nFolder = New NEROLib.NeroFolder
                            nFolder.Name = aCarpetas(0).Trim.Replace("\", "")
                            folder.Folders.Add(nFolder)
                        Else
                            ' Only one top-level folder is ever kept. Every non-root file goes
                            ' under Folders.Item(0), whatever its own first segment says.
                            nFolder = folder.Folders.Item(0)
                        End If
                        ' Con la carpeta raiz existente, buscamos archivo raiz o si hay subcarpeta existente
                        If aCarpetas.Length = 1 Then
                            ' Está en raiz
                            nFolder.Files.Add(nFich)
                        Else
                            Dim nExistente As Integer = -1
                            Dim x As Integer
                            For x = 0 To folder.Folders.Item(0).Folders.Count - 1
                                If aCarpetas(1).Trim.ToUpper.Replace("\", "") = folder.Folders.Item(0).Folders.Item(x).Name.Trim.ToUpper Then
                                    nExistente = x
                                End If
                            Next
                            If nExistente = -1 Then
                                ' No existe aún la carpeta, la creamos
                                nFolder = New NEROLib.NeroFolder
                                nFolder.Name = aCarpetas(1).Trim.Replace("\", "")
                                folder.Folders.Item(0).Folders.Add(nFolder)
                            Else
                                ' Existe, cargamos el fichero en una carpeta que ya existe
                                nFolder = folder.Folders.Item(0).Folders.Item(nExistente)
                            End If

                            ' Guardamos el archivo
                            nFolder.Files.Add(nFich)

                        End If
                    End If

                    nFich = Nothing
                End If
            Next

            oISO.BurnOptions = NEROLib.NERO_BURN_OPTIONS.NERO_BURN_OPTION_CREATE_ISO_FS Or NEROLib.NERO_BURN_OPTIONS.NERO_BURN_OPTION_USE_JOLIET

            Dim iDrive As Integer
            For i = 0 To drives.Count - 1
                ' The drive is matched by the letter in the combo text rather than by index,
                ' because the combo lists only the drives that pass EsUnidadBuena. Devices with
                ' "IMAGE" in their name are skipped. If nothing matches, iDrive stays 0.
                If CStr(cmbUnidades.SelectedItem).Substring(0, 1).ToUpper = drives.Item(i).DriveLetter.ToUpper _
                    And InStr(drives.Item(i).DeviceName.Trim.ToUpper, "IMAGE") = 0 Then
                    iDrive = i
                    Exit For
                End If
            Next
            drive = drives.Item(iDrive)

            ' Velocidad de grabación
            Dim lVelocidad As Integer = CInt(Val(CStr(cmbVelocidad.SelectedItem).Substring(0, 2)))
            If lVelocidad Then
                lblStatus.Text = "Grabando disco a " & lVelocidad.ToString & "x"
            Else
                lblStatus.Text = "Grabando disco a velocidad mínima"
            End If

            ' Establecemos las opciones de grabación
            flags = NEROLib.NERO_BURN_FLAGS.NERO_BURN_FLAG_WRITE

            ' Si no hay que cerrar el disco, cerramos sólo la sesión
            If Not chkCerrarCD.Checked Then
                ' Each flag is added only once, so + has the same effect as Or here.
                flags += NEROLib.NERO_BURN_FLAGS.NERO_BURN_FLAG_CLOSE_SESSION
            End If

            ' Si hay que verificar los datos escritos, lo incluimos en las opciones de grabación
            If chkVerificar.Checked Then
                flags += NEROLib.NERO_BURN_FLAGS.NERO_BURN_FLAG_VERIFY
            End If

            ' Grabamos el disco ISO
            drive.BurnIsoAudioCD("", "", False, oISO, Nothing, Nothing, flags, lVelocidad, 257)
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & "No se ha podido completar la grabación", "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On any error the burn is aborted and the controls are restored before closing.
            nero.Abort()
            HabilitarDesHabilitar(True)
            Me.Close()
        End Try
        'Grabación finalizada. Volvemos a poner el puntero normal
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub picUni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picUni.Click
        CargaUnidades()
    End Sub

    Private Sub picVel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVel.Click
        CargaVelocidades(cmbUnidades.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Action = False locks every input and the close box so the dialog can't be closed or changed
    ''' while burning. It also sets the preparing message.
    ''' </summary>
    Public Sub HabilitarDesHabilitar(ByVal Action As Boolean)
        If Not Action Then
            lblStatus.Text = "Preparandose para grabar"
        End If

        btnGrabar.Enabled = Action
        btnCancelar.Enabled = Action
        cmbUnidades.Enabled = Action
        cmbVelocidad.Enabled = Action
        chkVerificar.Enabled = Action
        chkCerrarCD.Enabled = Action
        chkBorrar.Enabled = Action
        picUni.Enabled = Action
        picVel.Enabled = Action
        Me.ControlBox = Action

    End Sub

    ' The drive of a combo entry, found by its letter as the burn finds it: the combo leaves out
    ' the drives without speeds, so its index is not the drive's.
    Private Function Unidad(ByVal cEntrada As String) As NEROLib.NeroDrive
        Dim i As Integer
        For i = 0 To drives.Count - 1
            If cEntrada.Substring(0, 1).ToUpper = drives.Item(i).DriveLetter.ToUpper _
                And InStr(drives.Item(i).DeviceName.Trim.ToUpper, "IMAGE") = 0 Then Return drives.Item(i)
        Next
        Return drives.Item(0)
    End Function

    Private Function EsUnidadBuena(ByVal drv As NEROLib.NeroDrive) As Boolean
        Dim Speeds As NEROLib.NeroSpeeds
        Speeds = drv.AvailableSpeeds(0, 257)
        If Speeds.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Función que carga las velocidades posibles de grabación
    Private Sub CargaVelocidades(ByVal nUnidad As Integer)
        Dim Speeds As NEROLib.NeroSpeeds
        Dim iCount As Integer
        Dim lSpeedAnterior As Integer
        Dim s As Long
        Dim nSpeed As Integer
        For iCount = 0 To drives.Count - 1
            ' The nUnidad argument is used only when no drive letter matches the selected entry.
            If cmbUnidades.SelectedItem.ToString.Substring(0, 1).ToUpper = drives.Item(iCount).DriveLetter.ToUpper _
                    And InStr(drives.Item(iCount).DeviceName.Trim.ToUpper, "IMAGE") = 0 Then
                nUnidad = iCount
                Exit For
            End If
        Next

        cmbVelocidad.Items.Clear()
        Try
            Speeds = drives.Item(nUnidad).AvailableSpeeds(0, 257)
            If Speeds.Count > 0 Then
                For iCount = Speeds.Count - 1 To 0 Step -1
                    ' Skips a speed equal to the one just added, so consecutive duplicates appear
                    ' once. The list starts from the last speed.
                    If CStr(Speeds.Item(iCount)) <> lSpeedAnterior Then
                        s = Val(CStr(Speeds.Item(iCount)))
                        ' Divides KB/s by 150, the 1x CD rate. Assigning to Integer rounds, so
                        ' 1200 gives 8 and 1000 gives 7.
                        nSpeed = s / 150
                        cmbVelocidad.Items.Add(nSpeed.ToString.PadLeft(2) & "x " & Speeds.Item(iCount) & " (KB/s)")
                        lSpeedAnterior = Speeds.Item(iCount)
                    End If
                Next
                ' Guarantees at least one entry when every reported speed was skipped.
                If cmbVelocidad.Items.Count = 0 Then cmbVelocidad.Items.Add("Mínimo")
                cmbVelocidad.SelectedIndex = 0
            End If
            If cmbVelocidad.Items.Count = 0 Then cmbVelocidad.Items.Add("Mínimo")
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message, "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Función que carga las unidades de grabación disponibles
    Private Sub CargaUnidades()
        Dim Drv As NEROLib.NeroDrive
        Dim iCount As Integer
        Cursor.Current = Cursors.WaitCursor

        cmbUnidades.Items.Clear()
        Try
            drives = nero.GetDrives(257)
            'posibles valores 1 CD-ROM 256 grabadora de CD-DVD
            If drives.Count > 0 Then
                For iCount = 0 To drives.Count - 1
                    ' Only drives that report at least one available speed are offered.
                    If EsUnidadBuena(drives.Item(iCount)) Then
                        cmbUnidades.Items.Add(drives.Item(iCount).DriveLetter.ToUpper & ": " & drives.Item(iCount).DeviceName)
                    End If
                Next
                If cmbUnidades.Items.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To cmbUnidades.Items.Count - 1
                        Drv = Unidad(CStr(cmbUnidades.Items(i)))
                        If Drv.DeviceReady Then
                            cmbUnidades.SelectedIndex = i
                            ' Setting i to -1 marks that a ready drive was selected. If the loop
                            ' ends without one, i ends at Count and the first entry is chosen.
                            i = -1
                            Exit For
                        End If
                        Drv = Nothing
                    Next
                    If i <> -1 Then cmbUnidades.SelectedIndex = 0
                End If
            Else
                MessageBox.Show("No se han detectado unidades de grabación", "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message, "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    Private Function BuscaFicherosParaGrabar() As String
        Dim cCadena As String = ""
        If Dir(cCfgFicheroListaGrabar) = "" Then Return cCadena

        Dim oArchiv As StreamReader
        oArchiv = New StreamReader(cCfgFicheroListaGrabar)
        Dim cLinea As String
        Do
            cLinea = oArchiv.ReadLine
            ' Reading stops at the first empty line or Ctrl-Z (26) marker. End of file also stops
            ' it, since Nothing compares equal to "". Lines after a blank line are ignored.
            If cLinea = "" OrElse Asc(cLinea) = 26 Then Exit Do
            cCadena &= cLinea & "|"
        Loop
        ' The list file is deleted after reading, so each list is burned once. Opening the dialog
        ' again finds no files.
        oArchiv.Close()
        oArchiv = Nothing
        'Borramos el fichero
        File.Delete(cCfgFicheroListaGrabar)
        Return cCadena

    End Function
    Private Function BuscaEstructuraParaGrabar() As String
        ' Creamos un string vacío para guardar la estructura de ficheros
        Dim cCadena As String = ""

        If Dir(cCfgFicheroEstructura) <> "" Then
            ' Existe fichero de estructura personalizado
            Dim oArchiv As StreamReader
            oArchiv = New StreamReader(cCfgFicheroEstructura)
            Dim cLinea As String
            Do
                cLinea = oArchiv.ReadLine
                If cLinea = "" OrElse Asc(cLinea) = 26 Then Exit Do
                cCadena &= cLinea & "|"
            Loop
            oArchiv.Close()
            oArchiv = Nothing
            'Borramos el fichero
            File.Delete(cCfgFicheroEstructura)
        Else
            ' Generamos estructura de ficheros de un solo nivel
            Dim i As Integer
            For i = 0 To aFiles.Length - 1
                cCadena &= "\|"
            Next
        End If
        ' Retornamos el string, vacío o con contenido
        Return cCadena

    End Function

    Private Sub drive_OnProgress(ByRef ProgressInPercent As Integer, ByRef Abort As Boolean) Handles drive.OnProgress
        'Change status string and the progress bar
        lblStatus.Text = ProgressInPercent.ToString.Trim & " %"
        ' ProgressBar.Value throws if the percentage falls outside Minimum..Maximum.
        Barra.Value = ProgressInPercent
    End Sub
    Private Sub nero_OnWaitCD(ByRef WaitCD As NEROLib.NERO_WAITCD_TYPE, ByRef WaitCDLocalizedText As String) Handles nero.OnWaitCD
        'change button/status text
        btnCancelar.Enabled = True
        'change progress to min/empty
        Barra.Value = Barra.Minimum

        ' Codes are compared as raw integers. Any code not listed gets the generic insert-disc
        ' prompt.
        Select Case CInt(WaitCD)
            Case 2
                lblStatus.Text = "No extraiga el disco, la bandeja se cerrará automáticamente."
            Case 16
                lblStatus.Text = "El análisis del disco ha fallado"
            Case 9
                lblStatus.Text = "El disco no está vacío. Introduzca un disco vacío por favor."
            Case 18
                lblStatus.Text = "Esperando disco"
            Case 17
                lblStatus.Text = "El grabador no soporta este medio."
            Case 15, 3
                lblStatus.Text = "No extraiga el disco, cierre la bandeja por favor."
            Case 7
                lblStatus.Text = "No hay espacio suficiente en el disco para completar la grabación."
            Case 0, 10
                lblStatus.Text = "Introduzca un disco grabable en la unidad"
            Case 6
                lblStatus.Text = "El disco no es grabable."
            Case Else
                lblStatus.Text = "Introduzca un discto grabable en la unidad"
        End Select
    End Sub

    Private Sub drive_OnDoneBurn(ByRef StatusCode As NEROLib.NERO_BURN_ERROR) Handles drive.OnDoneBurn
        ' Buscamos si ha grabado bien, o se ha producido un error
        Dim cCadena As String = ""

        ' Cambiamos el status del panel
        HabilitarDesHabilitar(False)

        Try
            ' Hemos grabado. Habilitamos el botón de cancelar
            btnCancelar.Enabled = True

            ' Any non-zero status is reported as a failure.
            If StatusCode <> 0 Then
                cCadena = "El proceso de grabación ha fallado"
            Else
                cCadena = "El Proceso de grabación ha finalizado correctamente"
            End If

            ' Redactamos el informe resultado del proceso de grabación de CD
            lblStatus.Text = cCadena

            MessageBox.Show(cCadena, "Grabar Cd", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Cerramos el formulario
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Grabar CD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub nero_OnWaitCDDone() Handles nero.OnWaitCDDone
        ' Cancelar is enabled only while a disc prompt is pending.
        btnCancelar.Enabled = False
    End Sub
End Class
