' Builds a backup from the company and configuration files chosen on the form. The accept handler
' gathers file paths through GeneraFicheros and CopiaDirectorio, and both append to the shared
' writers sFic and sEst. When compression is on, the path list is packed with Zip.WinZip and then
' replaced by the single zip path. Otherwise a parallel structure file records each file's folder
' relative to cRutaGestplus. In either case frmGrabar is then shown with the copy name, and
' because a list position is used as a company number, CargaListaEmpresas must fill the list in
' number order.
Partial Public Class frmHacerCopias

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Writer for the list of full paths to copy; it is opened in btnAceptar_Click and written by
    ''' its callers, including the recursive CopiaDirectorio, so it must be open before either runs.
    ''' </summary>
    Private sFic As System.IO.StreamWriter
    ''' <summary>
    ''' Writer for the structure file, holding one relative folder per listed file in the same order
    ''' as sFic; it is opened only when chkComprimir is unchecked, and every write to it is guarded
    ''' by that same check.
    ''' </summary>
    Private sEst As System.IO.StreamWriter
    ''' <summary>
    ''' Validates the input, builds the list and structure files, optionally packs them into a zip,
    ''' then passes the copy name to frmGrabar; any exception is shown, and the open writers and the
    ''' progress form are closed.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim cDirectorio As System.IO.DirectoryInfo
        Dim cFiles() As System.IO.FileInfo
        Dim cRuta As String
        Dim cListaFic, cListaFic1, cListaFic2 As String
        ' cListaFic gathers warnings shown before recording; cListaFic1 and cListaFic2 are
        ' accumulators that GeneraFicheros appends to ByRef, so each is cleared after being
        ' written.
        cListaFic = ""
        cListaFic1 = ""
        cListaFic2 = ""

        Dim oBarra As New soldaVex.ferBarra("Preparando la copia de seguridad")
        Dim I As Integer

        Dim cRutaEmp, cRutaGestplus As String

        Try

            If txtNom.Text.Trim = "" Then
                MessageBox.Show("Debe introducir el nombre de la copia de seguridad", "Hacer copias de seguridad", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Only version 9 keeps companies in their own EMPnn folders, so the folder check
            ' applies only there.
            If Principal.lEsVersion9 Then

                If Not VerificaRutaEmpresas() Then
                    Exit Sub
                End If

            End If

            ' There is nothing to copy when no company is checked and neither option is ticked.
            If lstEmpresas.CheckedIndices.Count = 0 And Not chkConfig.Checked And Not chkSubcarpetas.Checked Then
                MessageBox.Show("Debe marcar alguna empresa o alguna opción para realizar la copia", "Hacer copias de seguridad", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            cRutaGestplus = Principal.cRutaGestplus

            oBarra.Show()
            Application.DoEvents()
            oBarra.Refresh()

            If Dir(Principal.cCfgFicheroListaGrabar) <> "" Then
                System.IO.File.Delete(Principal.cCfgFicheroListaGrabar)
            End If
            sFic = New System.IO.StreamWriter(Principal.cCfgFicheroListaGrabar)

            ' With compression the structure file is never opened, and sEst stays Nothing for the
            ' whole run.
            If Not chkComprimir.Checked Then

                If Dir(Principal.cCfgFicheroEstructura) <> "" Then
                    System.IO.File.Delete(Principal.cCfgFicheroEstructura)
                End If

                sEst = New System.IO.StreamWriter(Principal.cCfgFicheroEstructura)
            End If

            ' Configuration files come from AppPath in three passes: *.dat, *.ini and
            ' USUARI00.COP; GeneraFicheros still drops USUARI00.DAT and SQLDIREN.DAT from the
            ' *.dat pass.
            If chkConfig.Checked Then

                cRuta = Principal.AppPath()
                cDirectorio = New System.IO.DirectoryInfo(cRuta)

                cFiles = cDirectorio.GetFiles("*.dat")
                GeneraFicheros(cFiles, Principal.AppPath(), cListaFic1, cListaFic2)

                If cListaFic1.Trim <> "" Then
                    sFic.Write(cListaFic1)
                    cListaFic1 = ""
                End If

                If Not chkComprimir.Checked Then
                    sEst.Write(cListaFic2)
                    cListaFic2 = ""
                End If

                cFiles = cDirectorio.GetFiles("*.ini")
                GeneraFicheros(cFiles, Principal.AppPath(), cListaFic1, cListaFic2)

                If cListaFic1.Trim <> "" Then
                    sFic.Write(cListaFic1)
                    cListaFic1 = ""
                End If

                If Not chkComprimir.Checked Then
                    sEst.Write(cListaFic2)
                    cListaFic2 = ""
                End If

                cFiles = cDirectorio.GetFiles("USUARI00.COP")
                GeneraFicheros(cFiles, Principal.AppPath(), cListaFic1, cListaFic2)

                If cListaFic1.Trim <> "" Then
                    sFic.Write(cListaFic1)
                    cListaFic1 = ""
                End If

                If Not chkComprimir.Checked Then
                    sEst.Write(cListaFic2)
                    cListaFic2 = ""
                End If

                cDirectorio = Nothing
                cFiles = Nothing

            End If
            ' --------------------------------------------

            cRuta = cRutaGestplus & "DATOS\"

            If System.IO.Directory.Exists(cRuta) Then

                Dim cNumEmp As String
                Dim nEmp As Integer


                ' CheckedIndices gives list positions, which are used directly as company numbers,
                ' so index 3 becomes "03".
                For Each nEmp In lstEmpresas.CheckedIndices

                    cNumEmp = Principal.Num_For(nEmp, 2)

                    ' In version 9 company 00 lives in DATOS\ itself and company 3 in
                    ' DATOS\EMP03\; the older layout keeps every company in DATOS\.
                    If Principal.lEsVersion9 Then

                        If cNumEmp = "00" Then
                            cRutaEmp = cRuta
                        Else
                            cRutaEmp = cRuta & "EMP" & cNumEmp & "\"
                        End If

                    Else
                        cRutaEmp = cRuta

                    End If


                    ' Company files match six arbitrary characters followed by the company number,
                    ' e.g. "??????03.*" for company 3, which separates companies that share DATOS\
                    ' in the older layout.
                    cDirectorio = New System.IO.DirectoryInfo(cRutaEmp)

                    ' A missing folder is skipped silently here; in version 9 the user has already
                    ' agreed to that in VerificaRutaEmpresas.
                    If cDirectorio.Exists Then

                        'carga los ficheros de la empresa
                        cFiles = cDirectorio.GetFiles("??????" & cNumEmp & ".*")

                        GeneraFicheros(cFiles, cRutaEmp, cListaFic1, cListaFic2)

                        If cListaFic1.Trim <> "" Then
                            sFic.Write(cListaFic1)
                            cListaFic1 = ""
                        End If

                        If Not chkComprimir.Checked Then
                            sEst.Write(cListaFic2)
                            cListaFic2 = ""
                        End If

                        cDirectorio = Nothing
                        cFiles = Nothing
                    End If

                Next

            Else
                ' A missing DATOS folder only adds a warning; configuration files already listed
                ' are still recorded.
                cListaFic += "No existe el directorio DATOS. No se añadirá a la copia" & vbNewLine
            End If

            ' Ticking subfolders forces compression through the check-box handlers, so the
            ' recursive listing here never needs sEst.
            If chkSubcarpetas.Checked And System.IO.Directory.Exists(cRuta) Then

                cDirectorio = New System.IO.DirectoryInfo(cRutaGestplus & "DATOS\")

                Dim cDirStruct() As System.IO.DirectoryInfo
                cDirStruct = cDirectorio.GetDirectories()

                For I = 0 To cDirStruct.Length - 1

                    If Principal.lEsVersion9 Then

                        ' Five-character names starting with EMP are company folders, already
                        ' covered by the company loop; names starting with TEMP are excluded as
                        ' well.
                        If Not (cDirStruct(I).Name.Length = 5 And cDirStruct(I).Name.ToUpper.StartsWith("EMP")) Then
                            'Las empresas se guardan fuera de esta función

                            'Si es el directorio TEMP no se copia
                            If Not cDirStruct(I).Name.ToUpper.StartsWith("TEMP") Then
                                'Es el resto de carpetas de Datos
                                CopiaDirectorio(cDirStruct(I).FullName & "\")
                            End If

                        End If

                    Else
                        ' The older layout copies every subfolder of DATOS, including any TEMP
                        ' folder.
                        CopiaDirectorio(cDirStruct(I).FullName & "\")
                    End If

                Next
            End If


            sFic.Close()
            sFic = Nothing

            ' sEst was opened only for an uncompressed copy, so it is closed only then.
            If Not chkComprimir.Checked Then
                sEst.Close()
            End If
            sEst = Nothing

            If chkComprimir.Checked Then

                Dim sr As New System.IO.StreamReader(Principal.cCfgFicheroListaGrabar)

                'copia todos los ficheros
                cListaFic1 = sr.ReadToEnd()
                sr.Close()
                sr = Nothing
                ' Every line ends in CRLF, so dropping CR and splitting on LF yields one path per
                ' entry; the final line break leaves an empty last entry.
                cListaFic1 = cListaFic1.Replace(vbCr, "")

                Dim FichByte() As String
                FichByte = cListaFic1.Split(vbLf)

                Zip.WinZip(FichByte, Principal.AppPath(), "C", txtNom.Text.Trim, Principal.AppPath())

                'elimina el fichero de la lista

                System.IO.File.Delete(Principal.cCfgFicheroListaGrabar)

                ' The list file is rewritten to hold only the zip path, e.g. AppPath followed by
                ' "Copia A.zip" for the name "Copia A".
                cListaFic1 = Principal.AppPath() & txtNom.Text.Trim & ".zip"

                sFic = New System.IO.StreamWriter(Principal.cCfgFicheroListaGrabar)
                sFic.Write(cListaFic1)
                sFic.Close()
                sFic = Nothing

            End If

            oBarra.Close()
            oBarra.Dispose()
            oBarra = Nothing

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Application.DoEvents()

            ' Warnings are shown with Cancel as the default; choosing Cancel stops before
            ' frmGrabar, leaving the list file in place and the form open.
            If cListaFic <> "" Then
                Dim rSalida As DialogResult

                rSalida = MessageBox.Show(cListaFic, "Hacer copias", MessageBoxButtons.OKCancel, _
                                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If rSalida = DialogResult.No Or rSalida = DialogResult.Cancel Then
                    Exit Sub
                End If

            End If

            ' The zip, when made, is deleted only after this dialog closes.
            Dim frm As New frmGrabar(True, txtNom.Text.Trim)

            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

            If chkComprimir.Checked Then
                'borra el fichero .zip
                System.IO.File.Delete(Principal.AppPath() & txtNom.Text.Trim & ".zip")
            End If

            Me.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Hacer copias de seguridad", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Either writer may still be open, already closed or Nothing, depending on where the
            ' failure happened.
            If Not sFic Is Nothing Then sFic.Close()
            If Not sEst Is Nothing Then sEst.Close()
            If Not oBarra Is Nothing Then
                oBarra.Close()
                oBarra.Dispose()
                oBarra = Nothing
            End If
        End Try


    End Sub


#Region " Subrutinas "

    ''' <summary>
    ''' Copying subfolders requires compression, so checking it also ticks chkComprimir.
    ''' </summary>
    Private Sub chkSubcarpetas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubcarpetas.CheckedChanged
        If chkSubcarpetas.Checked = True Then
            chkComprimir.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking compression while subfolders are ticked is undone at once, which keeps the rule
    ''' that subfolders imply compression.
    ''' </summary>
    Private Sub chkComprimir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkComprimir.CheckedChanged

        If chkComprimir.Checked = False Then
            If chkSubcarpetas.Checked = True Then
                chkComprimir.Checked = True
            End If
        End If
    End Sub

    Private Sub frmHacerCopias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Principal.lEsVersion9 Then
            chkSubcarpetas.Text = "Copiar otras carpetas de Datos"
        End If
        CargaListaEmpresas()
        ' The default name takes the first ten characters of the current date-time text, with
        ' slashes turned into hyphens so the name can be used in a file path.
        txtNom.Text = "Copia " & Now.ToString.Substring(0, 10).Replace("/", "-")
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Cancel is the default button, so pressing Enter keeps the form open.
        If MessageBox.Show("¿ Desea anular la copia ?", "Hacer copias de seguridad", MessageBoxButtons.OKCancel, _
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
            Me.Close()
        End If
    End Sub

    Private Sub btnMarcarTodo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMarcarTodo.Click
        MarcaDesmarca(True)
    End Sub

    Private Sub btnDesmarcaTodo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDesmarcaTodo.Click
        MarcaDesmarca(False)
    End Sub

    ''' <summary>
    ''' Returns False only if the user refuses to go on without a missing or empty company folder;
    ''' index 0 is skipped because company 00 uses DATOS\ itself.
    ''' </summary>
    Private Function VerificaRutaEmpresas() As Boolean
        Dim nEmpresa As Integer
        Dim cDir As System.IO.DirectoryInfo

        For Each nEmpresa In lstEmpresas.CheckedIndices

            If nEmpresa <> 0 Then

                cDir = New System.IO.DirectoryInfo(Principal.cRutaGestplus & "DATOS\EMP" & Principal.Num_For(nEmpresa, 2))

                ' A folder that exists but holds no files is treated the same as a missing one.
                If Not cDir.Exists OrElse cDir.GetFiles.Length = 0 Then

                    Dim resultado As DialogResult

                    resultado = MessageBox.Show("No existe el directorio de la empresa " & Principal.Num_For(nEmpresa, 2) & _
                            "." & vbCrLf & "¿ Desea realizar la copia sin los datos de esta empresa ?", "Hacer Copias de Seguridas", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Warning)

                    If resultado = DialogResult.No Then
                        Return False

                    ElseIf resultado = DialogResult.Yes Then
                        'Continua

                    End If


                End If

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Lists every file of cPath through the shared writers, then recurses into each subfolder, so
    ''' the whole tree under cPath is listed depth-first, with each folder's files before its
    ''' subfolders.
    ''' </summary>
    Private Sub CopiaDirectorio(ByVal cPath As String)

        Dim cDirectorio As System.IO.DirectoryInfo
        cDirectorio = New System.IO.DirectoryInfo(cPath)

        Dim cFiles() As System.IO.FileInfo

        cFiles = cDirectorio.GetFiles("*.*")

        Dim cListaFic1, cListaFic2 As String
        cListaFic1 = "" : cListaFic2 = ""

        GeneraFicheros(cFiles, cPath, cListaFic1, cListaFic2)

        If cListaFic1.Trim <> "" Then
            sFic.Write(cListaFic1)
            cListaFic1 = ""
        End If

        If Not chkComprimir.Checked Then
            sEst.Write(cListaFic2)
            cListaFic2 = ""
        End If

        Dim cDirStruct() As System.IO.DirectoryInfo
        cDirStruct = cDirectorio.GetDirectories()

        Dim I As Integer
        For I = 0 To cDirStruct.Length - 1
            ' DoEvents keeps the progress form responsive while deep trees are walked.
            Application.DoEvents()
            CopiaDirectorio(cDirStruct(I).FullName & "\")
        Next

        cDirectorio = Nothing
        cFiles = Nothing

    End Sub

    ''' <summary>
    ''' For each kept file, appends one full-path line to cText and one relative-folder line to
    ''' cText2, so the two outputs stay line-aligned.
    ''' </summary>
    Private Sub GeneraFicheros(ByVal cFiles() As System.IO.FileInfo, ByVal cRuta As String, ByRef cText As String, ByRef cText2 As String)

        Dim I As Integer

        For I = 0 To cFiles.Length - 1

            Application.DoEvents()

            ' Skipped files are names starting with "_" or "¦", USUARI00.DAT, SQLDIREN.DAT and any
            ' .TRA file.
            If Not cFiles(I).Name.StartsWith("_") And Not cFiles(I).Name.StartsWith("¦") And _
                cFiles(I).Name.ToUpper.Trim <> "USUARI00.DAT" And cFiles(I).Name.ToUpper.Trim <> "SQLDIREN.DAT" _
                AndAlso cFiles(I).Extension.ToUpper <> ".TRA" Then

                cText = cText & cRuta & cFiles(I).Name.Trim & vbCrLf
                ' The relative folder is cRuta with the cRutaGestplus text removed; with
                ' cRutaGestplus "C:\G\" and cRuta "C:\G\DATOS\EMP03\" it is "DATOS\EMP03\", and
                ' the root itself becomes "\".
                If cRuta.Replace(Principal.cRutaGestplus, "").Trim = "" Then
                    cText2 = cText2 & "\" & vbCrLf
                Else
                    cText2 = cText2 & cRuta.Replace(Principal.cRutaGestplus, "").Trim & vbCrLf
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Sets the check state of every company in the list to Action.
    ''' </summary>
    Private Sub MarcaDesmarca(ByVal Action As Boolean)
        Dim I As Integer
        For I = 0 To lstEmpresas.Items.Count - 1
            lstEmpresas.SetItemChecked(I, Action)
        Next
    End Sub

    ''' <summary>
    ''' Loads company names from the list file, stopping at the first empty line or at a line whose
    ''' first character code is 26; without the file it adds entries 00 to 99, so list position
    ''' equals company number.
    ''' </summary>
    Private Sub CargaListaEmpresas()
        Try
            Dim oFic As System.IO.StreamReader
            Dim cBuffer As String
            If Dir(Principal.cCfgFicheroListaEmpresas) <> "" Then
                oFic = New System.IO.StreamReader(Principal.cCfgFicheroListaEmpresas)

                Do
                    cBuffer = oFic.ReadLine()
                    If cBuffer = "" Then Exit Do
                    If Asc(cBuffer) = 26 Then Exit Do
                    Me.lstEmpresas.Items.Add(cBuffer)
                Loop
                oFic.Close()
            Else

                Me.lstEmpresas.Items.Add("(00) FICHEROS GENERALES")
                For I As Integer = 1 To 99
                    Me.lstEmpresas.Items.Add("(" & Principal.Num_For(I, 2) & ") EMPRESA " & Principal.Num_For(I, 2))
                Next

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Hacer copias de seguridad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
