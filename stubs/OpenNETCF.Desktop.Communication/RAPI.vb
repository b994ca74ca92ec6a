' Stand-in for OpenNETCF.Desktop.Communication, the wrapper around ActiveSync's Windows-only
' rapi.dll, and for the handheld device behind it; neither can be had here. It holds only the
' members frmIntercambio calls. The device's storage is the folder named by the environment
' variable RAPI_CARPETA: the device path "\Datos\Recibir\a.txt" is the file Datos/Recibir/a.txt
' under it. The device is connected when that folder exists.
Imports System.IO

Public Class RAPIException
    Inherits Exception

    Public Sub New(ByVal cMensaje As String)
        MyBase.New(cMensaje)
    End Sub
End Class

Public Class FileInformation
    Public FileName As String
End Class

Public Class FileList
    Private ReadOnly aFicheros As New List(Of FileInformation)

    Friend Sub New(ByVal aNombres() As String)
        For Each cNombre As String In aNombres
            aFicheros.Add(New FileInformation With {.FileName = Path.GetFileName(cNombre)})
        Next
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return aFicheros.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal i As Integer) As FileInformation
        Get
            Return aFicheros(i)
        End Get
    End Property
End Class

Public Class RAPI
    Implements IDisposable

    Private lConectado As Boolean = False

    Private ReadOnly Property Carpeta() As String
        Get
            Return Environment.GetEnvironmentVariable("RAPI_CARPETA")
        End Get
    End Property

    Public Sub Connect(ByVal lEsperar As Boolean)
        lConectado = Not String.IsNullOrEmpty(Carpeta) AndAlso Directory.Exists(Carpeta)
    End Sub

    Public ReadOnly Property Connected() As Boolean
        Get
            Return lConectado
        End Get
    End Property

    Public Sub Disconnect()
        lConectado = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Disconnect()
    End Sub

    ''' <summary>The file on this machine that holds the device path cRuta.</summary>
    Private Function RutaLocal(ByVal cRuta As String) As String
        If Not lConectado Then Throw New RAPIException("El dispositivo no está conectado")
        Return Path.Combine(Carpeta, cRuta.TrimStart("\"c).Replace("\"c, Path.DirectorySeparatorChar))
    End Function

    Public Sub CreateDeviceDirectory(ByVal cRuta As String)
        Directory.CreateDirectory(RutaLocal(cRuta))
    End Sub

    Public Sub CopyFileToDevice(ByVal cFicheroPC As String, ByVal cFicheroDispositivo As String, ByVal lSobrescribir As Boolean)
        Copia(cFicheroPC, RutaLocal(cFicheroDispositivo), lSobrescribir)
    End Sub

    Public Sub CopyFileFromDevice(ByVal cFicheroPC As String, ByVal cFicheroDispositivo As String, ByVal lSobrescribir As Boolean)
        Copia(RutaLocal(cFicheroDispositivo), cFicheroPC, lSobrescribir)
    End Sub

    ''' <summary>The files of a device folder that match a pattern such as "\Datos\Enviar\*.txt".</summary>
    Public Function EnumFiles(ByVal cPatron As String) As FileList
        Dim cLocal As String = RutaLocal(cPatron)
        Dim cCarpeta As String = Path.GetDirectoryName(cLocal)
        If Not Directory.Exists(cCarpeta) Then Return New FileList(New String() {})
        Return New FileList(Directory.GetFiles(cCarpeta, Path.GetFileName(cLocal)))
    End Function

    ' A failed copy is reported as the device's own error.
    Private Sub Copia(ByVal cOrigen As String, ByVal cDestino As String, ByVal lSobrescribir As Boolean)
        Try
            File.Copy(cOrigen, cDestino, lSobrescribir)
        Catch ex As IOException
            Throw New RAPIException(ex.Message)
        Catch ex As UnauthorizedAccessException
            Throw New RAPIException(ex.Message)
        End Try
    End Sub
End Class
