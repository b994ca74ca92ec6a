Imports System.Reflection

' The windows share one message loop, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a window as the program does (Application.Run), answers its message boxes and keeps their
''' texts, and takes the user's steps once the window is up, and in each dialog it opens.
''' </summary>
Friend Module Pantalla

    ''' <summary>The text of each message box shown by the last Ejecuta, in order.</summary>
    Public ReadOnly Mensajes As New List(Of String)

    ''' <summary>
    ''' aRespuestas answers the questions in order; once they run out, a box gets Yes or OK.
    ''' oDialogo takes the steps in each other window that comes up.
    ''' </summary>
    Public Sub Ejecuta(ByVal oVentana As Form, Optional ByVal oPasos As Action = Nothing, Optional ByVal aRespuestas() As DialogResult = Nothing,
                       Optional ByVal oDialogo As Action(Of Form) = Nothing)
        Mensajes.Clear()
        Dim oRespuestas As New Queue(Of DialogResult)(If(aRespuestas, New DialogResult() {}))
        Dim aVistas As New List(Of Form) From {oVentana}
        Dim oCajas As New Timer With {.Interval = 50}
        AddHandler oCajas.Tick, Sub() Responde(oRespuestas, aVistas, oDialogo)
        oCajas.Start()
        If oPasos IsNot Nothing Then EnUnMomento(oPasos)
        Application.Run(oVentana)
        oCajas.Stop()
    End Sub

    ' Each step has a timer of its own, so the others still tick while it waits on a message box.
    Private Sub EnUnMomento(ByVal oPasos As Action)
        Dim oPaso As New Timer With {.Interval = 300}
        AddHandler oPaso.Tick, Sub()
                                   oPaso.Stop()
                                   oPasos()
                               End Sub
        oPaso.Start()
    End Sub

    Private Sub Responde(ByVal oRespuestas As Queue(Of DialogResult), ByVal aVistas As List(Of Form), ByVal oDialogo As Action(Of Form))
        For Each oCaja As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not oCaja.Visible OrElse aVistas.Contains(oCaja) Then Continue For
            aVistas.Add(oCaja)
            If oCaja.GetType.Name = "MessageBoxForm" Then
                Mensajes.Add(CStr(oCaja.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oCaja)))
                Dim aBotones As List(Of Button) = oCaja.Controls.OfType(Of Button)().ToList()
                Dim nRespuesta As DialogResult = If(oRespuestas.Count > 0 AndAlso aBotones.Count > 1, oRespuestas.Dequeue(), DialogResult.None)
                aBotones.First(Function(b) b.DialogResult = nRespuesta OrElse (nRespuesta = DialogResult.None AndAlso (b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK))).PerformClick()
            ElseIf oDialogo IsNot Nothing Then
                EnUnMomento(Sub() oDialogo(oCaja))
            End If
        Next
    End Sub
End Module

''' <summary>
''' A temporary folder for a test's files, and its working folder while it runs; deleted after it.
''' </summary>
Public MustInherit Class ConCarpeta
    Implements IDisposable

    Protected ReadOnly cCarpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly cAnterior As String = Directory.GetCurrentDirectory()

    Protected Sub New()
        Directory.CreateDirectory(cCarpeta)
        Directory.SetCurrentDirectory(cCarpeta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(cAnterior)
        Directory.Delete(cCarpeta, True)
    End Sub

    ''' <summary>The path of cRuta under the folder; with cTexto, the file is written, with its folders.</summary>
    Protected Function Fichero(ByVal cRuta As String, Optional ByVal cTexto As String = Nothing) As String
        Fichero = Path.Combine(cCarpeta, cRuta)
        If cTexto Is Nothing Then Exit Function
        Directory.CreateDirectory(Path.GetDirectoryName(Fichero))
        File.WriteAllText(Fichero, cTexto)
    End Function
End Class
