Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip
Imports IntercambioConPDA

''' <summary>
''' The four modes of IntercambioConPDA through frmIntercambio, with the RAPI stand-in: the device's
''' storage is a temporary folder named by RAPI_CARPETA.
''' </summary>
Public Class Intercambio
    Inherits ConCarpeta

    ''' <summary>
    ''' The trailing separator lets names be appended directly, as in cPC &amp; "pedido.txt", and it
    ''' ends the PC field of the command line.
    ''' </summary>
    Private ReadOnly cPC As String = Path.Combine(cCarpeta, "pc") & Path.DirectorySeparatorChar
    Private ReadOnly cDispositivo As String = Path.Combine(cCarpeta, "dispositivo")

    Public Sub New()
        Directory.CreateDirectory(cPC)
        Directory.CreateDirectory(cDispositivo)
        ' RAPI.Connect only succeeds while this folder exists, so the device counts as connected.
        Environment.SetEnvironmentVariable("RAPI_CARPETA", cDispositivo)
    End Sub

    ''' <summary>The window as Main creates it, with the command line cLinea.</summary>
    Private Function Ventana(ByVal cLinea As String) As frmIntercambio
        Ventana = New frmIntercambio()
        ' The window takes its command line from the private field Comando, which is set through
        ' reflection; its fields are PC folder, device folder and mode.
        GetType(frmIntercambio).GetField("Comando", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Ventana, cLinea)
    End Function

    ''' <summary>Runs the window; lComenzar presses Comenzar. It ends with Cerrar.</summary>
    Private Sub Inicia(ByVal cLinea As String, ByVal lComenzar As Boolean)
        Dim oVentana As frmIntercambio = Ventana(cLinea)
        Ejecuta(oVentana, Sub()
                              If lComenzar Then oVentana.btnComenzar.PerformClick()
                              ' Both modes are expected to reach the concluded state: the ones
                              ' started with Comenzar and the ones that run on their own.
                              Assert.Equal("Proceso concluido", oVentana.lblTabla.Text)
                              Assert.Equal("Cerrar", oVentana.btnCancelar.Text)
                              oVentana.btnCancelar.PerformClick()
                          End Sub)
        ' A successful exchange shows no message box at all.
        Assert.Empty(Mensajes)
    End Sub

    <Fact()>
    Public Sub I_copia_los_ficheros_del_PC_en_Recibir_del_dispositivo()
        Fichero("pc/a.txt", "uno")
        Fichero("pc/b.dat", "dos")
        Inicia(cPC & ",\Datos,I", True)
        Assert.Equal("uno", File.ReadAllText(Path.Combine(cDispositivo, "Datos", "Recibir", "a.txt")))
        Assert.Equal("dos", File.ReadAllText(Path.Combine(cDispositivo, "Datos", "Recibir", "b.dat")))
    End Sub

    <Fact()>
    Public Sub I_de_una_carpeta_que_no_existe_muestra_el_error_y_concluye()
        ' The PC folder does not exist; the error is expected to name that path, and the window
        ' still reaches its concluded state.
        Dim oVentana As frmIntercambio = Ventana(Path.Combine(cCarpeta, "no") & "/,\Datos,I")
        Ejecuta(oVentana, Sub()
                              oVentana.btnComenzar.PerformClick()
                              Assert.Equal("Proceso concluido", oVentana.lblTabla.Text)
                              oVentana.Close()
                          End Sub)
        Assert.Equal(1, Mensajes.Count)
        Assert.Contains(Path.Combine(cCarpeta, "no"), Mensajes(0))
    End Sub

    <Fact()>
    Public Sub I_sin_dispositivo_avisa_una_vez_y_cierra_la_ventana()
        Fichero("pc/a.txt", "uno")
        ' This folder is never created, so Connect leaves the device disconnected and each device
        ' path raises RAPIException with this message, shown only once.
        Environment.SetEnvironmentVariable("RAPI_CARPETA", Path.Combine(cCarpeta, "desconectado"))
        Dim oVentana As frmIntercambio = Ventana(cPC & ",\Datos,I")
        Ejecuta(oVentana, Sub() oVentana.btnComenzar.PerformClick())
        Assert.Equal({"El dispositivo no está conectado"}, Mensajes)
    End Sub

    <Fact()>
    Public Sub E_copia_los_txt_de_Enviar_del_dispositivo_en_el_PC()
        Fichero("dispositivo/Datos/Enviar/pedido.txt", "pedido")
        ' Only *.txt files are taken from Enviar, so this one must stay on the device.
        Fichero("dispositivo/Datos/Enviar/otro.dat", "otro")
        Inicia(cPC & ",\Datos,E", True)
        Assert.Equal({cPC & "pedido.txt"}, Directory.GetFiles(cPC))
        Assert.Equal("pedido", File.ReadAllText(cPC & "pedido.txt"))
    End Sub

    <Fact()>
    Public Sub C_comprime_los_demas_ficheros_en_Traspaso_zip()
        Fichero("pc/a.txt", "uno")
        Fichero("pc/b.dat", "dos")
        ' False: mode C runs without Comenzar being pressed and zips the PC files by name only.
        Inicia(cPC & ",\Datos,C", False)
        Using oZip As New ZipFile(cPC & "Traspaso.zip")
            Assert.Equal({"a.txt", "b.dat"}, oZip.Cast(Of ZipEntry).Select(Function(e) e.Name).OrderBy(Function(n) n))
            Using oLector As New StreamReader(oZip.GetInputStream(oZip.GetEntry("b.dat")))
                Assert.Equal("dos", oLector.ReadToEnd())
            End Using
        End Using
    End Sub

    <Fact()>
    Public Sub D_vacia_la_carpeta_y_descomprime_Enviar_zip_sin_escribir_fuera_de_ella()
        Fichero("pc/viejo.txt", "viejo")
        ' Without Enviar.zip nothing is deleted.
        Ejecuta(Ventana(cPC & ",\Datos,D"), Sub() Application.OpenForms(0).Close())
        Assert.Equal(1, Mensajes.Count)
        Assert.Equal({cPC & "viejo.txt"}, Directory.GetFiles(cPC))
        Using oZip As New ZipOutputStream(File.Create(cPC & "Enviar.zip"))
            ' "../fuera.txt" points one level above the PC folder; it is expected to be skipped
            ' and never written.
            For Each cNombre As String In {"nuevo.txt", "../fuera.txt"}
                oZip.PutNextEntry(New ZipEntry(cNombre))
                Dim aDatos() As Byte = Text.Encoding.UTF8.GetBytes(cNombre)
                oZip.Write(aDatos, 0, aDatos.Length)
            Next
        End Using
        Inicia(cPC & ",\Datos,D", False)
        ' viejo.txt is gone, and the only files left are the zip itself and its one safe entry.
        Assert.Equal({cPC & "Enviar.zip", cPC & "nuevo.txt"}, Directory.GetFiles(cPC).OrderBy(Function(n) n))
        Assert.Equal("nuevo.txt", File.ReadAllText(cPC & "nuevo.txt"))
        Assert.False(File.Exists(Path.Combine(cCarpeta, "fuera.txt")))
    End Sub

    <Fact()>
    Public Sub Con_menos_de_tres_campos_muestra_el_error()
        ' Only two comma fields are given; reading the third is expected to show the runtime's own
        ' IndexOutOfRangeException message, and nothing else runs.
        Dim oVentana As frmIntercambio = Ventana(cPC & ",C")
        Ejecuta(oVentana, Sub() oVentana.Close())
        Assert.Equal({New IndexOutOfRangeException().Message}, Mensajes)
        Assert.False(File.Exists(cPC & "Traspaso.zip"))
    End Sub
End Class
