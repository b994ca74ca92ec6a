Imports ICSharpCode.SharpZipLib.Zip
''' <summary>
''' Compressed backup copies, with SharpZipLib.
''' </summary>
Public Module Zip

    ''' <summary>
    ''' cAccion "C" writes cDestino &amp; cNombre &amp; ".zip" holding every non-blank path of aFicheros,
    ''' each entry named by its path relative to cRuta. "D" extracts cRuta &amp; cNombre &amp; ".zip" into
    ''' the folder cDestino, recreating the entries' folders and overwriting existing files.
    ''' </summary>
    Public Sub WinZip(ByVal aFicheros() As String, ByVal cRuta As String, ByVal cAccion As String, ByVal cNombre As String, ByVal cDestino As String)
        If cAccion = "C" Then
            Using oZip As ZipFile = ZipFile.Create(cDestino & cNombre & ".zip")
                oZip.BeginUpdate()
                For Each cFichero As String In aFicheros
                    ' The path and cRuta may be written with "\" or "/" (Mono's FullName), so both are compared with "/".
                    If cFichero.Trim <> "" Then oZip.Add(cFichero, cFichero.Replace("\", "/").Replace(cRuta.Replace("\", "/"), ""))
                Next
                oZip.CommitUpdate()
            End Using
        ElseIf cAccion = "D" Then
            Dim oFastZip As New FastZip()
            oFastZip.ExtractZip(cRuta & cNombre & ".zip", cDestino, "")
        End If
    End Sub

End Module
