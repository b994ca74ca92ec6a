' Stand-in for Nero's NEROLib, the COM burning library, and the CD/DVD recorder behind it, which
' cannot be had here. It holds only the types and members that frmGrabar, frmBorraCDRW and
' frmRestaurar call. There is one recorder per letter of the environment variable NEROLIB_UNIDADES
' (default "E"); a lower-case letter is a CD reader instead, which offers no writing speeds. The
' disc in a drive is the folder that the path "<letter>:\" names (under Mono with MONO_IOMAP=all,
' the folder "<letter>:" in the working directory), and no folder means no disc.
' Burning and erasing end before the call returns, raising the same events a real drive raises.
Imports System.IO

Public Enum NERO_MEDIA_TYPE
    NERO_MEDIA_CD = 1
End Enum

Public Enum NERO_ERASE_MODE
    NERO_ERASE_MODE_DISABLE_EJECT = 1
End Enum

<Flags()> Public Enum NERO_BURN_OPTIONS
    NERO_BURN_OPTION_CREATE_ISO_FS = 1
    NERO_BURN_OPTION_USE_JOLIET = 2
End Enum

<Flags()> Public Enum NERO_BURN_FLAGS
    NERO_BURN_FLAG_WRITE = 1
    NERO_BURN_FLAG_CLOSE_SESSION = 2
    NERO_BURN_FLAG_VERIFY = 4
End Enum

Public Enum NERO_WAITCD_TYPE
    NERO_WAITCD_NO_DISC = 0
End Enum

Public Enum NERO_BURN_ERROR
    NERO_BURN_OK = 0
    NERO_BURN_NO_DISC = 1
End Enum

''' <summary>Count and Item of the lists the forms walk; Add for the folders and files they build.</summary>
Public Class NeroColeccion(Of T)
    Private ReadOnly aElementos As New List(Of T)

    Public ReadOnly Property Count() As Integer
        Get
            Return aElementos.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal i As Integer) As T
        Get
            Return aElementos(i)
        End Get
    End Property

    Public Sub Add(ByVal oElemento As T)
        aElementos.Add(oElemento)
    End Sub
End Class

Public Class INeroDrives
    Inherits NeroColeccion(Of NeroDrive)
End Class

''' <summary>Speeds in KB/s.</summary>
Public Class NeroSpeeds
    Inherits NeroColeccion(Of Integer)
End Class

Public Class NeroFile
    Public Name As String = ""
    Public SourceFilePath As String = ""
End Class

Public Class INeroFolder
    Public Name As String = ""
    Public ReadOnly Files As New NeroColeccion(Of NeroFile)
    Public ReadOnly Folders As New NeroColeccion(Of NeroFolder)
End Class

Public Class NeroFolder
    Inherits INeroFolder
End Class

Public Class NeroISOTrack
    Public Name As String = ""
    Public RootFolder As INeroFolder
    Public BurnOptions As NERO_BURN_OPTIONS
End Class

Public Class Nero
    Public Event OnWaitCD(ByRef WaitCD As NERO_WAITCD_TYPE, ByRef WaitCDLocalizedText As String)
    Public Event OnWaitCDDone()

    ''' <summary>Every recorder named in NEROLIB_UNIDADES, whatever the media type.</summary>
    Public Function GetDrives(ByVal nTipo As NERO_MEDIA_TYPE) As INeroDrives
        Dim cUnidades As String = Environment.GetEnvironmentVariable("NEROLIB_UNIDADES")
        If String.IsNullOrEmpty(cUnidades) Then cUnidades = "E"
        GetDrives = New INeroDrives
        For Each cLetra As Char In cUnidades
            If Char.IsLetter(cLetra) Then GetDrives.Add(New NeroDrive(Me, cLetra))
        Next
    End Function

    ''' <summary>Burning and erasing have ended by the time a form can call this, so nothing is left to stop.</summary>
    Public Sub Abort()
    End Sub

    Friend Sub EsperaDisco(ByVal cTexto As String)
        RaiseEvent OnWaitCD(NERO_WAITCD_TYPE.NERO_WAITCD_NO_DISC, cTexto)
    End Sub
End Class

Public Class NeroClass
    Inherits Nero
End Class

Public Interface INeroDrive
End Interface

Public Class NeroDrive
    Implements INeroDrive

    Public Event OnDoneErase(ByRef Ok As Boolean)
    Public Event OnProgress(ByRef ProgressInPercent As Integer, ByRef Abort As Boolean)
    Public Event OnDoneBurn(ByRef StatusCode As NERO_BURN_ERROR)

    Private ReadOnly oNero As Nero
    Public ReadOnly DriveLetter As String
    Private ReadOnly lLector As Boolean

    Friend Sub New(ByVal oNeroPadre As Nero, ByVal cLetra As Char)
        oNero = oNeroPadre
        DriveLetter = Char.ToUpper(cLetra).ToString
        lLector = Char.IsLower(cLetra)
    End Sub

    Public ReadOnly Property DeviceName() As String
        Get
            Return If(lLector, "Lector ", "Grabadora ") & DriveLetter
        End Get
    End Property

    ''' <summary>The folder that holds this recorder's disc.</summary>
    Private ReadOnly Property Disco() As String
        Get
            Return Path.GetFullPath(DriveLetter & ":")
        End Get
    End Property

    Public ReadOnly Property DeviceReady() As Boolean
        Get
            Return Directory.Exists(Disco)
        End Get
    End Property

    Public Function AvailableSpeeds(ByVal nModo As Integer, ByVal nTipo As NERO_MEDIA_TYPE) As NeroSpeeds
        AvailableSpeeds = New NeroSpeeds
        If lLector Then Exit Function
        For Each nVelocidad As Integer In New Integer() {600, 1200, 2400, 4800}
            AvailableSpeeds.Add(nVelocidad)
        Next
    End Function

    ''' <summary>Seconds that erasing takes.</summary>
    Public Function CDRWErasingTime(ByVal lRapido As Boolean) As Integer
        Return If(lRapido, 90, 600)
    End Function

    Public Sub EraseDisc(ByVal lRapido As Boolean, ByVal nModo As NERO_ERASE_MODE)
        Dim lHecho As Boolean = DeviceReady
        If lHecho Then
            For Each cFichero As String In Directory.GetFiles(Disco)
                File.Delete(cFichero)
            Next
            For Each cCarpeta As String In Directory.GetDirectories(Disco)
                Directory.Delete(cCarpeta, True)
            Next
        End If
        RaiseEvent OnDoneErase(lHecho)
    End Sub

    ''' <summary>Writes the ISO track's folder tree into the disc folder, file by file.</summary>
    Public Sub BurnIsoAudioCD(ByVal cArtista As String, ByVal cTitulo As String, ByVal lCDExtra As Boolean, _
            ByVal oISO As NeroISOTrack, ByVal oPistasAudio As Object, ByVal oSello As Object, _
            ByVal nOpciones As NERO_BURN_FLAGS, ByVal nVelocidad As Integer, ByVal nTipo As NERO_MEDIA_TYPE)
        Dim nEstado As NERO_BURN_ERROR = NERO_BURN_ERROR.NERO_BURN_OK
        If Not DeviceReady Then
            oNero.EsperaDisco("Introduzca un disco en la unidad " & DriveLetter)
            nEstado = NERO_BURN_ERROR.NERO_BURN_NO_DISC
        Else
            ' Destination and source of every file, so progress can be told in percent.
            Dim aCopias As New List(Of String())
            CreaCarpetas(oISO.RootFolder, Disco, aCopias)
            For i As Integer = 0 To aCopias.Count - 1
                File.Copy(aCopias(i)(1), aCopias(i)(0), True)
                RaiseEvent OnProgress((i + 1) * 100 \ aCopias.Count, False)
            Next
        End If
        RaiseEvent OnDoneBurn(nEstado)
    End Sub

    ' Creates the folder tree under cDestino and lists the copies of its files. Names are appended,
    ' not combined, so a name can never point outside the disc folder.
    Private Sub CreaCarpetas(ByVal oCarpeta As INeroFolder, ByVal cDestino As String, ByVal aCopias As List(Of String()))
        Directory.CreateDirectory(cDestino)
        For i As Integer = 0 To oCarpeta.Files.Count - 1
            aCopias.Add(New String() {cDestino & Path.DirectorySeparatorChar & oCarpeta.Files(i).Name, oCarpeta.Files(i).SourceFilePath})
        Next
        For i As Integer = 0 To oCarpeta.Folders.Count - 1
            CreaCarpetas(oCarpeta.Folders(i), cDestino & Path.DirectorySeparatorChar & oCarpeta.Folders(i).Name, aCopias)
        Next
    End Sub
End Class
