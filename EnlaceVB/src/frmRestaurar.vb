' Restores a backup from a drive listed through NEROLib into a folder on disk. On load,
' CargaUnidades fills the drive combo and the destination box gets the default path from
' Principal.cRutaGestplus. Each drive selection inspects that drive's root, which sets lblFic,
' lCopiaComprimida and whether Aceptar is enabled. Aceptar then either copies the plain folder
' tree with RestauraDirectorio or passes the archive to Zip.WinZip. The handlers share the drives
' list and read it by the combo's SelectedIndex.
Option Strict Off
Option Explicit On
Imports System.IO

Public Class frmRestaurar
    ''' <summary>
    ''' Filled by CargaUnidades from nero.GetDrives; the later handlers read it at the combo's
    ''' SelectedIndex.
    ''' </summary>
    Friend drives As NEROLib.INeroDrives
	Friend WithEvents nero As NEROLib.Nero
	''' <summary>
	''' Set by cmbUnidades_SelectedIndexChanged when a .zip is found at the drive root; it picks
	''' which restore branch btnAceptar_Click runs.
	''' </summary>
	Friend lCopiaComprimida As Boolean

	Public Sub New()
		MyBase.New()
		
		'Llamada necesaria para el diseñador.
		
		nero = New NEROLib.NeroClass
		lCopiaComprimida = False
		InitializeComponent()
		
	End Sub
	
	''' <summary>
	''' Checks the detected format and the destination, asks for confirmation, shows a progress form
	''' and restores; the form closes only when no exception occurred, so after an error the user
	''' can change the drive or folder and retry.
	''' </summary>
	Private Sub btnAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAceptar.Click
		
		Dim psDestino As String
		Dim lErrores As Boolean
		Dim oBarra As soldaVex.ferBarra
		Dim dRespuesta As System.Windows.Forms.DialogResult
		
		' psDestino keeps the trimmed text as typed, before the backslash is appended below; the
		' drive-letter check, Directory.Exists and the zip call all receive this value.
		psDestino = Me.txtDestino.Text.Trim
		lErrores = False
		
		If Not Me.txtDestino.Text.Trim.EndsWith("\") Then
			Me.txtDestino.Text = Me.txtDestino.Text.Trim & "\"
		End If
		
		' The label text written by the drive-selection handler is the only signal of an
		' unrecognised backup.
		If Me.lblFic.Text.ToUpper.Trim = "FORMATO NO RECONOCIDO" Then
			MessageBox.Show("No se reconoce el formato de la copia de seguridad", "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		
		' The path must start with a letter C to Z and ":", so A: and B: cannot be chosen.
		If Mid(psDestino, 2, 1) <> ":" Or InStr("CDEFGHIJKLMNOPQRSTUVWXYZ", Mid(psDestino.ToUpper, 1, 1)) = 0 Then
			' Reached for "A:\x" (InStr gives 0) or "Datos" (second character is not ':'), while
			' "D:\x" gives InStr 2 and passes.
			MessageBox.Show("La ruta debe empezar por una letra de unidad y ':\'", "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		
		If Not Directory.Exists(psDestino) Then
			MessageBox.Show("No existe la carpeta de destino", "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		' A full path, because Mono maps the backslashes of a relative one for copying but not for
		' the attributes set after each copy.
		Me.txtDestino.Text = Path.GetFullPath(Me.txtDestino.Text)
		
		dRespuesta = MessageBox.Show("Se va a restaurar la copia de seguridad en el carpeta seleccionada." & vbCr & "Los archivos existentes en dicho directorio se sobreescribirán." & vbCr & "¿ Desea continuar ?", "Restaurar copias", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
		' Only OK goes on; closing the box with Escape returns Cancel and stops here.
		If dRespuesta = System.Windows.Forms.DialogResult.No Or dRespuesta = System.Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If
		
		oBarra = New soldaVex.ferBarra("Restaurando datos ...")
		oBarra.Show()
		' Lets the progress form paint before the long copy blocks the UI thread.
		System.Windows.Forms.Application.DoEvents()
		
		Cursor.Current = Cursors.WaitCursor
		
		Try
			
			If Not Me.lCopiaComprimida Then 'copia sin comprimir
				
				Dim path As String
				Dim directorio As DirectoryInfo
				Dim dirs() As DirectoryInfo
				Dim i As Integer
				' RestauraDirectorio does not recurse, so each level is copied explicitly: with
				' drive E, E:\ goes to the destination, E:\DATOS\ to destination\DATOS and each
				' E:\DATOS\X\ to destination\DATOS\X; deeper folders are not restored.
				path = Me.drives.Item(Me.cmbUnidades.SelectedIndex).DriveLetter & ":\"
				'7.0 - PROGRAMA
				RestauraDirectorio(path, Me.txtDestino.Text)
				'1.0 - DATOS
				path = path & "DATOS\"
				RestauraDirectorio(path, Me.txtDestino.Text & "DATOS")
				directorio = New DirectoryInfo(path)
				dirs = directorio.GetDirectories
				For i = 0 To dirs.Length - 1
					RestauraDirectorio(dirs(i).FullName & "\", Me.txtDestino.Text & "DATOS\" & dirs(i).Name)
				Next i
				
			Else 'copia comprimida
				
				Dim path As String 'unidad y carpeta origen
				Dim archivo As String 'copia a restaurar
				path = Me.drives.Item(Me.cmbUnidades.SelectedIndex).DriveLetter & ":\"
				' Archive name from the label without its extension, e.g. "copia.zip" becomes
				' "COPIA".
				archivo = Me.lblFic.Text.Trim.ToUpper.Replace(".ZIP", "")
				'7.0 - PROGRAMA y 1.0 DATOS
				Zip.WinZip(Nothing, path, "D", archivo, psDestino)
				
			End If
			
			' The Catch block closes the progress form as well, so it goes away on both outcomes.
			oBarra.Close()
			oBarra.Dispose()
			oBarra = Nothing
			
			
			MessageBox.Show("Proceso concluido satisfactoriamente", "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Information)
			
		Catch oError As Exception
			
			oBarra.Close()
			oBarra.Dispose()
			oBarra = Nothing
			
			lErrores = True
			
			MessageBox.Show(oError.Message, "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Error)
			
		End Try
		
		Cursor.Current = Cursors.Default
		
		If Not lErrores Then Me.Close()
		
	End Sub
	
	Private Sub frmRestaurar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		CargaUnidades()
		' Default destination, which the user may replace by typing or through the folder browser.
		Me.txtDestino.Text = Principal.cRutaGestplus
	End Sub
	
	Private Sub btnCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancelar.Click
		
		Dim lAnular As Boolean
		
		lAnular = (MessageBox.Show("¿ Desea anular la restauración de copias ?", "Restaurar copias", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.OK)
		
		If lAnular Then
			' References are dropped before closing; no restore is in progress here, since Aceptar
			' runs synchronously.
			nero = Nothing
			Me.drives = Nothing
			Me.Close()
		End If
		
	End Sub
    
	Private Sub btnUnidades_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUnidades.Click
		CargaUnidades()
	End Sub
	
	''' <summary>
	''' Classifies the drive's backup. A .zip at the root wins and the first file GetFiles returns
	''' names it. Otherwise CONFIG*.DAT files and *DATOS* folders are examined, and the folder test
	''' runs last, so its result alone sets the label and the flag. Any exception, such as a drive
	''' with no media, gives "Formato no reconocido". lCopiaSinComprimir ends up meaning that a
	''' usable backup was recognised, compressed or not, and it drives the Aceptar button.
	''' </summary>
	Private Sub cmbUnidades_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbUnidades.SelectedIndexChanged
		
		Dim archivos() As System.IO.FileInfo
        Dim directorio As System.IO.DirectoryInfo
		Dim filtro As String
		Dim unidad As String
		Dim i As Integer
        Dim lCopiaSinComprimir As Boolean
		
		lCopiaSinComprimir = False
		
		Try
            
            unidad = Me.drives.Item(Me.cmbUnidades.SelectedIndex).DriveLetter & ":\"
            'comprobar si existe, en la unidad destino, una copia comprimida
            filtro = "*.zip"
            directorio = New DirectoryInfo(unidad)
            archivos = directorio.GetFiles(filtro)
            
            Me.lCopiaComprimida = False
            If archivos.Length > 0 Then
                Me.lblFic.Text = archivos(0).Name
                Me.lCopiaComprimida = True
                lCopiaSinComprimir = True
            Else
                'comprobar si existe, en la unidad destino, una copia sin comprimir
                filtro = "*.DAT"
                archivos = directorio.GetFiles(filtro)
                Dim dirs() As DirectoryInfo

                dirs = directorio.GetDirectories("*DATOS*")

                If archivos.Length > 0 Then
                    For i = 0 To archivos.Length - 1
                        ' The name is compared in upper case, so "config01.dat" matches while
                        ' "DATOS.DAT" does not.
                        If (archivos(i).Name.ToUpper.Trim Like "*CONFIG*.DAT") Then lCopiaSinComprimir = True
                    Next
                    If lCopiaSinComprimir Then
                        Me.lblFic.Text = "Copia sin comprimir"
                    Else
                        Me.lblFic.Text = "Formato no reconocido"
                    End If
                End If
                If dirs.Length > 0 Then
                    lCopiaSinComprimir = True
                    Me.lblFic.Text = "Copia sin comprimir"
                Else
                    lCopiaSinComprimir = False
                    Me.lblFic.Text = "Formato no reconocido"
                End If
            End If
            
        Catch
            lCopiaSinComprimir = False
            Me.lblFic.Text = "Formato no reconocido"
        End Try
        
        If Not lCopiaSinComprimir Then
            Me.btnAceptar.Enabled = False
        Else
            Me.btnAceptar.Enabled = True
        End If
		
	End Sub
	
	''' <summary>
	''' Fills the destination from a folder dialog and keeps the trailing backslash that the path
	''' building in btnAceptar_Click relies on.
	''' </summary>
	Private Sub btnExplorar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExplorar.Click
		
		Dim dRespuesta As System.Windows.Forms.DialogResult
		
		dRespuesta = Me.fldBrowser.ShowDialog
		
		If dRespuesta = System.Windows.Forms.DialogResult.OK Or dRespuesta = System.Windows.Forms.DialogResult.Yes Then
			
			Me.txtDestino.Text = Me.fldBrowser.SelectedPath
			
			If Not Me.txtDestino.Text.Trim.EndsWith("\") Then
				Me.txtDestino.Text = Me.txtDestino.Text.Trim & "\"
			End If
			
		End If
		
	End Sub
	
	''' <summary>
	''' Copies every file directly inside cD into cDestino, which it creates if missing, overwriting
	''' existing files; subfolders are not copied.
	''' </summary>
	Private Sub RestauraDirectorio(ByVal cD As String, ByVal cDestino As String)
		
		'Estas rutas terminan por "\"
		
		If Not cDestino.Trim.EndsWith("\") Then
			cDestino = cDestino.Trim & "\"
		End If
		
		Dim i As Integer
		Dim cFichero As String
		Dim oFich2 As FileInfo
		Dim directorio As DirectoryInfo
		Dim archivos() As FileInfo
		
		
		' Creates missing intermediate folders too and does nothing if the folder already exists.
		Directory.CreateDirectory(cDestino)
		directorio = New DirectoryInfo(cD)
		archivos = directorio.GetFiles("*.*")
		For i = 0 To archivos.Length - 1 '-1 porque arrancan del cero
			' Runs once per file, so the progress form stays responsive during large copies.
			System.Windows.Forms.Application.DoEvents()
			cFichero = archivos(i).Name.Trim
			archivos(i).CopyTo(cDestino & cFichero, True)
			oFich2 = New FileInfo(cDestino & cFichero)
			' Clears any ReadOnly or other attribute carried over by the copy, so later overwrites
			' of the restored files are not blocked.
			oFich2.Attributes = FileAttributes.Normal
			oFich2 = Nothing
		Next i
		directorio = Nothing
		archivos = Nothing
	End Sub
	
	
	''' <summary>
	''' Lists the drives whose device name lacks "IMAGE RECORDER" and preselects the first ready
	''' one. Setting SelectedIndex fires cmbUnidades_SelectedIndexChanged, which in turn classifies
	''' that drive's contents. Readiness is read from drives.Item(j) at the same index as the combo
	''' entry.
	''' </summary>
	Private Sub CargaUnidades()
        Dim drive As NEROLib.NeroDrive
        Dim i, j As Integer

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Me.cmbUnidades.Items.Clear()
        Try
            Me.drives = nero.GetDrives(1024)
            If Me.drives.Count > 0 Then
                For i = 0 To Me.drives.Count - 1
                    If InStr(Me.drives.Item(i).DeviceName.ToUpper, "IMAGE RECORDER") = 0 Then
                        Me.cmbUnidades.Items.Add(Me.drives.Item(i).DriveLetter.ToUpper & ": " & Me.drives.Item(i).DeviceName)
                    End If
                Next
                If Me.cmbUnidades.Items.Count > 0 Then
                    For j = 0 To Me.cmbUnidades.Items.Count - 1
                        drive = Me.drives.Item(j)
                        If drive.DeviceReady Then
                            Me.cmbUnidades.SelectedIndex = j
                            ' Marks a match: after Exit For, j stays -1, whereas a loop that
                            ' completes leaves j equal to the item count, which triggers the
                            ' fallback to entry 0.
                            j = -1
                            Exit For
                        End If
                        drive = Nothing
                    Next
                    If j <> -1 Then
                        Me.cmbUnidades.SelectedIndex = 0
                    End If
                End If
            Else
                ' Without drives the combo stays empty, nothing is selected and Aceptar keeps its
                ' previous state.
                MessageBox.Show("No se han detectado unidades", "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch oErr2 As ArgumentException
            MessageBox.Show(oErr2.Message, "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch oErr As Exception

            MessageBox.Show(oErr.Message, "Restaurar copias", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        
    End Sub
	
End Class
