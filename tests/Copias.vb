Imports EnlaceVB

''' <summary>
''' Burning, erasing, backup copies and restore through the windows, with the NEROLib stand-in: the
''' disc in recorder E is the folder "E:" of a temporary working folder.
''' </summary>
Public Class Copias
    Inherits ConCarpeta

    ''' <summary>
    ''' Recorder E's disc is this folder: the drive finds it with Path.GetFullPath("E:"), so the
    ''' folder only counts as the disc while the working directory is cCarpeta.
    ''' </summary>
    Private ReadOnly cDisco As String = Path.Combine(cCarpeta, "E:")

    Public Sub New()
        ' Creating the folder makes DeviceReady true, so a disc is already in E; without it,
        ' burning would raise OnWaitCD and end with NERO_BURN_NO_DISC.
        Directory.CreateDirectory(cDisco)
        ' Environment variables are shared by the whole process, so this undoes a value such as
        ' "dE" that an earlier test left; with no value, GetDrives falls back to the single
        ' recorder E.
        Environment.SetEnvironmentVariable("NEROLIB_UNIDADES", Nothing)
        ' The trailing backslash lets the lists below append a name straight onto the folder, the
        ' way HacerCopias writes its paths.
        Principal.cRutaGestplus = Fichero("gest") & "\"
        Principal.lEsVersion9 = True
        ' All three configuration files live in the working folder, so none of them exists until a
        ' test writes it, which is what the no-list test relies on.
        Principal.cCfgFicheroListaGrabar = Fichero("ListaGrabar.txt")
        Principal.cCfgFicheroEstructura = Fichero("Estructura.txt")
        Principal.cCfgFicheroListaEmpresas = Fichero("ListaEmpresas.txt")
    End Sub

    ''' <summary>
    ''' Reads a file back from the disc folder; forward slashes in cRuta work because Path.Combine
    ''' accepts them.
    ''' </summary>
    Private Function Grabado(ByVal cRuta As String) As String
        Return File.ReadAllText(Path.Combine(cDisco, cRuta))
    End Function

    ''' <summary>
    ''' Only the burning window gets its Grabar button pressed; any other dialog is left as it is.
    ''' </summary>
    Private Sub PulsaGrabar(ByVal oDialogo As Form)
        If TypeOf oDialogo Is frmGrabar Then CType(oDialogo, frmGrabar).btnGrabar.PerformClick()
    End Sub

    <Fact()>
    Public Sub Grabar_graba_los_ficheros_de_la_lista_en_las_carpetas_de_la_estructura()
        ' The paths as HacerCopias writes them.
        Fichero("gest/a.txt", "raíz")
        Fichero("gest/DATOS/EMP01/ABCDEF01.DAT", "empresa 1")
        ' The list holds full source paths: one file at the root of gest and one two folders down.
        File.WriteAllLines(Principal.cCfgFicheroListaGrabar, {Principal.cRutaGestplus & "a.txt", Principal.cRutaGestplus & "DATOS\EMP01\ABCDEF01.DAT"})
        ' "\" stands for the root of the disc, and "DATOS\EMP01\" is the folder that ABCDEF01.DAT
        ' must land in.
        File.WriteAllLines(Principal.cCfgFicheroEstructura, {"\", "DATOS\EMP01\"})
        Dim oVentana As New frmGrabar(True, "Copia")
        Ejecuta(oVentana, Sub() oVentana.btnGrabar.PerformClick())
        Assert.Equal({"El Proceso de grabación ha finalizado correctamente"}, Mensajes)
        Assert.Equal("raíz", Grabado("a.txt"))
        Assert.Equal("empresa 1", Grabado("DATOS/EMP01/ABCDEF01.DAT"))
        ' Or makes the assertion fail if either list is still there, so a successful burn must
        ' remove both.
        Assert.False(File.Exists(Principal.cCfgFicheroListaGrabar) Or File.Exists(Principal.cCfgFicheroEstructura))
    End Sub

    <Fact()>
    Public Sub Grabar_sin_lista_avisa_de_que_no_hay_ficheros()
        ' No list file was written, so the window is expected to disable Grabar and give only the
        ' no-files warning.
        Dim oVentana As New frmGrabar()
        Ejecuta(oVentana, Sub()
                              Assert.False(oVentana.btnGrabar.Enabled)
                              oVentana.Close()
                          End Sub)
        Assert.Equal({"No existen ficheros para grabar"}, Mensajes)
    End Sub

    <Fact()>
    Public Sub Grabar_con_Borrar_borra_el_disco_regrabable_antes_de_grabar()
        ' A CD reader D, which the list of recorders leaves out, comes before recorder E.
        Environment.SetEnvironmentVariable("NEROLIB_UNIDADES", "dE")
        ' A file on reader D's disc that must survive, which shows that erasing touched only
        ' recorder E.
        Fichero("D:/leido.txt", "del lector")
        ' This file must be gone after the erase that comes before the burn.
        Fichero("E:/viejo.txt", "de antes")
        Fichero("gest/nuevo.txt", "de ahora")
        File.WriteAllLines(Principal.cCfgFicheroListaGrabar, {Principal.cRutaGestplus & "nuevo.txt"})
        Dim aEstimados As New List(Of String)
        Dim oVentana As New frmGrabar()
        Ejecuta(oVentana, Sub()
                              oVentana.chkBorrar.Checked = True
                              oVentana.btnGrabar.PerformClick()
                          End Sub,
                oDialogo:=Sub(oDialogo)
                              Dim oBorra As frmBorraCDRW = CType(oDialogo, frmBorraCDRW)
                              aEstimados.Add(oBorra.lblEstimado.Text)
                              ' Index 1 switches from the quick to the full erase, which changes
                              ' the estimate that is shown.
                              oBorra.cmbTipo.SelectedIndex = 1
                              aEstimados.Add(oBorra.lblEstimado.Text)
                              oBorra.btnGrabar.PerformClick()
                          End Sub)
        ' CDRWErasingTime gives 90 seconds for a quick erase and 600 for a full one; as minutes
        ' and seconds, 90 becomes "01:30" and 600 becomes "10:00".
        Assert.Equal({"01:30", "10:00"}, aEstimados)
        Assert.Equal({"Se borrarán todos los datos que contiene el disco. ¿ Desea continuar ?",
                      "El proceso de borrado ha concluido satisfactoriamente",
                      "El Proceso de grabación ha finalizado correctamente"}, Mensajes)
        ' Only the newly burnt file is left, so viejo.txt went with the erase.
        Assert.Equal({Path.Combine(cDisco, "nuevo.txt")}, Directory.GetFiles(cDisco))
        Assert.True(File.Exists(Fichero("D:/leido.txt")))
    End Sub

    <Fact()>
    Public Sub HacerCopias_sin_comprimir_y_Restaurar_devuelven_los_datos()
        ' Two lines in the companies list give the two checkable items asserted below.
        File.WriteAllLines(Principal.cCfgFicheroListaEmpresas, {"(00) FICHEROS GENERALES", "(01) MI EMPRESA"})
        Fichero("gest/DATOS/GENERA00.DAT", "general")
        Fichero("gest/DATOS/EMP01/ABCDEF01.DAT", "empresa 1")
        ' A file whose name starts with _TEMPO is expected to stay out of the copy; the disc is
        ' checked for it afterwards.
        Fichero("gest/DATOS/EMP01/_TEMPO01.DAT", "no se copia")
        Dim oCopia As New frmHacerCopias()
        Ejecuta(oCopia, Sub()
                            Assert.Equal(2, oCopia.lstEmpresas.Items.Count)
                            oCopia.btnMarcarTodo.PerformClick()
                            oCopia.txtNom.Text = "Copia"
                            oCopia.btnAceptar.PerformClick()
                        End Sub, oDialogo:=AddressOf PulsaGrabar)
        Assert.Equal({"El Proceso de grabación ha finalizado correctamente"}, Mensajes)
        Assert.Equal("empresa 1", Grabado("DATOS/EMP01/ABCDEF01.DAT"))
        Assert.False(File.Exists(Path.Combine(cDisco, "DATOS/EMP01/_TEMPO01.DAT")))

        ' The destination has DATOS but not yet DATOS/EMP01.
        Fichero("C:/Destino/DATOS/GENERA00.DAT", "estropeado")
        ' An uncompressed copy is expected to show in the restore window under this label rather
        ' than under a file name.
        Restaura("Copia sin comprimir")
        ' The damaged file already in the destination is overwritten with the disc's contents.
        Assert.Equal("general", File.ReadAllText("C:/Destino/DATOS/GENERA00.DAT"))
        Assert.Equal("empresa 1", File.ReadAllText("C:/Destino/DATOS/EMP01/ABCDEF01.DAT"))
    End Sub

    ''' <summary>Restaurar from recorder E into the folder C:/Destino of the working folder.</summary>
    Private Sub Restaura(ByVal cCopia As String)
        Dim oRestaura As New frmRestaurar()
        Ejecuta(oRestaura, Sub()
                               Assert.Equal(cCopia, oRestaura.lblFic.Text)
                               ' A relative path, so the destination is resolved inside the
                               ' working folder.
                               oRestaura.txtDestino.Text = "C:/Destino"
                               oRestaura.btnAceptar.PerformClick()
                               ' After an error the window stays open.
                               If oRestaura.Visible Then oRestaura.Close()
                           End Sub)
        ' Exactly two messages are expected: the confirmation and the success notice, and no
        ' error.
        Assert.Equal({"Se va a restaurar la copia de seguridad en el carpeta seleccionada." & vbCr & "Los archivos existentes en dicho directorio se sobreescribirán." & vbCr & "¿ Desea continuar ?",
                      "Proceso concluido satisfactoriamente"}, Mensajes)
    End Sub

    <Fact()>
    Public Sub HacerCopias_comprimida_y_Restaurar_devuelven_los_datos()
        ' A compressed copy names its entries from the program's folder, here the tests' own.
        Dim cPrograma As String = AppDomain.CurrentDomain.BaseDirectory
        ' The copy is taken from the program folder, so the folders below are created there and
        ' not in the temporary one.
        Principal.cRutaGestplus = Principal.AppPath()
        Dim cConfiguracion As String = Path.Combine(cPrograma, "configur.dat")
        File.WriteAllText(cConfiguracion, "configuración")
        ' These files sit outside the temporary folder, so Finally removes them even when an
        ' assertion fails and keeps them from reaching other tests.
        Try
            Directory.CreateDirectory(Path.Combine(cPrograma, "DATOS", "EMP03"))
            File.WriteAllText(Path.Combine(cPrograma, "DATOS", "EMP03", "ABCDEF03.DAT"), "empresa 3")
            Directory.CreateDirectory(Path.Combine(cPrograma, "DATOS", "INFORMES", "2026"))
            File.WriteAllText(Path.Combine(cPrograma, "DATOS", "INFORMES", "2026", "enero.txt"), "enero")
            ' A TEMP folder is expected to be left out of the copy; the restore checks that it
            ' never appears.
            Directory.CreateDirectory(Path.Combine(cPrograma, "DATOS", "TEMP"))
            File.WriteAllText(Path.Combine(cPrograma, "DATOS", "TEMP", "x.tmp"), "temporal")
            Dim oCopia As New frmHacerCopias()
            Ejecuta(oCopia, Sub()
                                ' Checking item 3 is expected to bring in DATOS/EMP03, and
                                ' chkSubcarpetas the deeper INFORMES folders.
                                oCopia.lstEmpresas.SetItemChecked(3, True)
                                oCopia.chkConfig.Checked = True
                                oCopia.chkSubcarpetas.Checked = True
                                oCopia.txtNom.Text = "Copia"
                                oCopia.btnAceptar.PerformClick()
                            End Sub, oDialogo:=AddressOf PulsaGrabar)
            ' A compressed copy puts a single zip on the disc.
            Assert.Equal({Path.Combine(cDisco, "Copia.zip")}, Directory.GetFiles(cDisco))
            ' The zip is built somewhere other than the program folder, or at least is not left
            ' there.
            Assert.False(File.Exists(Path.Combine(cPrograma, "Copia.zip")))
        Finally
            File.Delete(cConfiguracion)
            Directory.Delete(Path.Combine(cPrograma, "DATOS"), True)
        End Try

        ' Unlike the uncompressed case, nothing exists in the destination yet, and restoring
        ' requires the folder to exist.
        Directory.CreateDirectory("C:/Destino")
        Restaura("Copia.zip")
        Assert.Equal("configuración", File.ReadAllText("C:/Destino/configur.dat"))
        Assert.Equal("empresa 3", File.ReadAllText("C:/Destino/DATOS/EMP03/ABCDEF03.DAT"))
        Assert.Equal("enero", File.ReadAllText("C:/Destino/DATOS/INFORMES/2026/enero.txt"))
        Assert.False(Directory.Exists("C:/Destino/DATOS/TEMP"))
    End Sub

    <Fact()>
    Public Sub HacerCopias_de_otras_carpetas_sin_carpeta_DATOS_avisa_y_graba_lo_demas()
        Dim oCopia As New frmHacerCopias()
        Ejecuta(oCopia, Sub()
                            oCopia.lstEmpresas.SetItemChecked(0, True)
                            oCopia.chkSubcarpetas.Checked = True
                            oCopia.txtNom.Text = "Copia"
                            oCopia.btnAceptar.PerformClick()
                            ' After an error the window stays open.
                            If oCopia.Visible Then oCopia.Close()
                        End Sub, oDialogo:=AddressOf PulsaGrabar)
        ' The missing folder gives one warning, and the rest of the copy is still burnt as a zip.
        Assert.Equal({"No existe el directorio DATOS. No se añadirá a la copia" & vbNewLine,
                      "El Proceso de grabación ha finalizado correctamente"}, Mensajes)
        Assert.Equal({Path.Combine(cDisco, "Copia.zip")}, Directory.GetFiles(cDisco))
    End Sub

    <Fact()>
    Public Sub HacerCopias_sin_nombre_o_sin_nada_marcado_avisa_y_no_graba()
        Dim oCopia As New frmHacerCopias()
        Ejecuta(oCopia, Sub()
                            ' A name made only of a space counts as no name at all.
                            oCopia.txtNom.Text = " "
                            oCopia.lstEmpresas.SetItemChecked(1, True)
                            oCopia.btnAceptar.PerformClick()
                            oCopia.txtNom.Text = "Copia"
                            oCopia.lstEmpresas.SetItemChecked(1, False)
                            oCopia.btnAceptar.PerformClick()
                            oCopia.Close()
                        End Sub)
        Assert.Equal({"Debe introducir el nombre de la copia de seguridad",
                      "Debe marcar alguna empresa o alguna opción para realizar la copia"}, Mensajes)
        ' Neither attempt got as far as writing the list to burn.
        Assert.False(File.Exists(Principal.cCfgFicheroListaGrabar))
    End Sub

    <Fact()>
    Public Sub Restaurar_a_una_carpeta_que_no_existe_avisa()
        ' The disc holds data, but the destination folder is missing, so the warning is the only
        ' message.
        Fichero("E:/DATOS/GENERA00.DAT", "general")
        Dim oRestaura As New frmRestaurar()
        Ejecuta(oRestaura, Sub()
                               oRestaura.txtDestino.Text = "C:/Destino"
                               oRestaura.btnAceptar.PerformClick()
                               oRestaura.Close()
                           End Sub)
        Assert.Equal({"No existe la carpeta de destino"}, Mensajes)
    End Sub
End Class
