Imports OpenNETCF.Desktop.Communication
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Public Class frmIntercambio

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmIntercambio)
    End Sub

    Dim Comando As String = Command()
    Dim Campos() As String
    Dim Ruta As String
    Dim DirectorioPDA As String
    Dim Tipo As String
    Dim Conexion As New RAPI

    Private Sub frmIntercambio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The command line is "Ruta,DirectorioPDA,Tipo". If there are fewer than three fields,
            ' an exception is raised and its message is shown. A comma inside a path shifts the
            ' fields.
            Campos = Comando.Split(","c)
            Ruta = Campos(0)
            DirectorioPDA = Campos(1)
            Tipo = Campos(2)

            If Tipo.ToUpper = "I" Then
                Me.Text = "Importación de archivos"
            ElseIf Tipo.ToUpper = "E" Then
                Me.Text = "Exportación de archivos"
            ElseIf Tipo.ToUpper = "C" Then
                Me.Text = "Comprimiendo archivos"
            ElseIf Tipo.ToUpper = "D" Then
                Me.Text = "Descomprimiendo archivos"
            End If

            ' Compressing and decompressing need no device, so they start at once. Import and
            ' export wait for Comenzar.
            If Tipo.ToUpper = "D" Or Tipo.ToUpper = "C" Then
                btnComenzar_Click(btnComenzar, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnComenzar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComenzar.Click
        'Establece la barra de progreso al valor minimo y
        'comenzar el proceso de copia de archivos
        Cursor.Current = Cursors.WaitCursor
        btnComenzar.Visible = False
        btnCancelar.Visible = False
        oBarra.Visible = True
        oBarra.Maximum = 24
        lblTabla.Visible = True
        lblTabla.Text = "Conectando con dispositivo ..."
        oBarra.Value = oBarra.Value + 1
        ' All work runs on the UI thread, so DoEvents lets the label and the bar repaint.
        Application.DoEvents()
        Try
            If Tipo.ToUpper <> "C" And Tipo.ToUpper <> "D" Then
                Conexion.Connect(False)
                If Conexion.Connected = False Then
                    'Tendria que salir del bucle cuando el Conectado = True
                    'A este respecto he dado mucha caña a este control
                    'con respecto al tiempo que estoy dispuesto a esperar por
                    'que se conecte el PDA y vuelto a la anterior versión
                    'de entrar en un bucle infinito. 
                    Dim x As Double
                    ' Connected is polled until it is true or the counter runs out. The UI thread
                    ' is blocked while this runs.
                    For x = 0 To 9999999999.0#
                        If Conexion.Connected = True Then
                            Exit For
                        End If
                    Next
                    If Conexion.Connected = False Then
                        Conexion.Dispose()
                        MessageBox.Show("El dispositivo no está conectado", "Error de conexión", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
            lblTabla.Text = "Copiando archivos ..."
            oBarra.Value = oBarra.Value + 1
            Application.DoEvents()

            Select Case Tipo.ToUpper
                Case "I"
                    Try
                        ' Se craa el directorio "Recibir" en el PDA
                        Conexion.CreateDeviceDirectory(DirectorioPDA & "\Recibir")
                        oBarra.Value = oBarra.Value + 1
                        Application.DoEvents()
                    Catch ex As Exception
                    End Try
                    Dim Directorio As New DirectoryInfo(Ruta)
                    Dim i As Integer
                    oBarra.Value = oBarra.Value + 1
                    Application.DoEvents()
                    Dim ficheros As FileInfo() = Directorio.GetFiles()
                    For i = 0 To ficheros.Length - 1
                        ' Copia los archivos que hay en el PC en el  PDA
                        Conexion.CopyFileToDevice(ficheros(i).FullName, DirectorioPDA & "\Recibir\" & ficheros(i).Name, True)
                        ' The bar has 24 steps. With many files it stops at Maximum, because going
                        ' past it would throw.
                        If oBarra.Value < oBarra.Maximum Then oBarra.Value = oBarra.Value + 1
                        Application.DoEvents()
                    Next
                    ficheros = Nothing
                    Directorio = Nothing

                        ' -- Fin de la importacion de archivos -- '
                Case "E"
                    ' -- Comienza la exportacion de archivos -- '
                    ' Se almacenarán los nombres de los archivos a exportar
                    ' Cargamos los archivos de la carpeta Enviar del PDA
                    ' y los copiamos al escritorio del PC
                    Dim Archivos As FileList = Conexion.EnumFiles(DirectorioPDA & "\Enviar\*.txt")
                    Dim i As Integer
                    For i = 0 To Archivos.Count - 1
                        ' The desktop path comes first and the device path second.
                        Conexion.CopyFileFromDevice(Ruta & "\" & Archivos(i).FileName, DirectorioPDA & "\Enviar\" & Archivos(i).FileName, True)
                        If oBarra.Value < oBarra.Maximum Then oBarra.Value = oBarra.Value + 1
                        Application.DoEvents()
                    Next

                        ' -- Fin de la exportación de archivos -- '

                Case "C"
                    ' Ruta is joined without a separator here and in case D, so it must end with
                    ' "\".
                    Using s As New ZipOutputStream(File.Create(Ruta & "Traspaso.zip"))
                    Dim directorio As New DirectoryInfo(Ruta)
                    For Each archivo As FileInfo In directorio.GetFiles()
                        ' The archive is written into the same folder it lists, so it is left out
                        ' of its own contents.
                        If archivo.Name.ToLower <> "traspaso.zip" Then
                            Dim entrada As New ZipEntry(archivo.Name)
                            s.PutNextEntry(entrada)
                            s.SetLevel(6)
                            Using fichero As New FileStream(archivo.FullName, FileMode.Open, FileAccess.Read)
                            ' The buffer holds the whole file. An empty file gives an empty
                            ' buffer, and nothing is written for that entry.
                            Dim buffer(fichero.Length - 1) As Byte
                            Dim i As Integer = 0
                            While i < fichero.Length
                                Dim size As Integer = fichero.Read(buffer, 0, buffer.Length)
                                s.Write(buffer, 0, size)
                                i += size
                            End While
                            fichero.Close()
                            End Using
                        End If
                    Next
                    s.Finish()
                    s.Close()
                    End Using
                Case "D"
                    Dim archivo As FileInfo
                    Dim directorio As New DirectoryInfo(Ruta)
                    ' The archive is opened first, so a missing one stops the run before anything is deleted.
                    Dim entrada As ZipInputStream
                    entrada = New ZipInputStream(File.OpenRead(Ruta & "Enviar.zip"))
                    For Each archivo In directorio.GetFiles()
                        ' Every file in Ruta except Enviar.zip is deleted before unpacking, so
                        ' earlier files do not block CreateNew.
                        If archivo.Name.ToLower <> "enviar.zip" Then
                            archivo.Delete()
                        End If
                    Next
                    Try
                        Dim carpetaDestino As String = Path.GetDirectoryName(Path.GetFullPath(Ruta & "Enviar.zip"))
                        ' The trailing separator stops a sibling folder from passing the prefix
                        ' test. Without it, "C:\Datos2\a.txt" would match "C:\Datos".
                        If Not carpetaDestino.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                            carpetaDestino &= Path.DirectorySeparatorChar
                        End If
                        Do
                            Try
                                Dim entry As ZipEntry = entrada.GetNextEntry()
                                Dim destino As String = Path.GetFullPath(Ruta & entry.Name)
                                ' Entries whose resolved path falls outside the folder holding
                                ' Enviar.zip are skipped. Example: with Ruta "C:\Datos\", an entry
                                ' "..\x.txt" resolves to "C:\x.txt" and is not written.
                                If Not destino.StartsWith(carpetaDestino, StringComparison.OrdinalIgnoreCase) Then
                                    Continue Do
                                End If
                                ' CreateNew throws if the file already exists. That error reaches
                                ' the outer Catch, which shows it.
                                Dim fichero As New FileStream(destino, FileMode.CreateNew, FileAccess.Write)
                                Dim buffer(2048) As Byte
                                Dim size As Integer = entrada.Read(buffer, 0, buffer.Length)
                                Do While (size > 0)
                                    fichero.Write(buffer, 0, size)
                                    size = entrada.Read(buffer, 0, buffer.Length)
                                Loop
                                fichero.Close()
                            Catch ex As NullReferenceException
                                GoTo Salir
                            End Try
                        Loop
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    Finally
                        entrada.Close()
                    End Try
Salir:
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Only import and export open a connection, and it is closed whether or not the run succeeded.
        If Tipo.ToUpper <> "C" And Tipo.ToUpper <> "D" Then
            Conexion.Disconnect()
            Conexion.Dispose()
        End If
        oBarra.Value = oBarra.Maximum
        lblTabla.Text = "Proceso concluido"
        btnCancelar.Text = "Cerrar"
        btnCancelar.Left = 83
        btnCancelar.Visible = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
