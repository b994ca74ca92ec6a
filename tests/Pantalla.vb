Imports System.Reflection
''' <summary>
''' Runs a window as the program does (Application.Run), answers its message boxes and keeps their
''' texts, and takes the user's steps once the window is up.
''' </summary>
Friend Module Pantalla

    ''' <summary>The text of each message box shown by the last Ejecuta, in order.</summary>
    Public ReadOnly Mensajes As New List(Of String)

    ''' <summary>
    ''' aRespuestas answers the questions in order; once they run out, a box gets Yes or OK.
    ''' </summary>
    Public Sub Ejecuta(ByVal oVentana As Form, Optional ByVal oPasos As Action = Nothing, Optional ByVal aRespuestas() As DialogResult = Nothing)
        Mensajes.Clear()
        Dim oRespuestas As New Queue(Of DialogResult)(If(aRespuestas, New DialogResult() {}))
        Dim aVistas As New List(Of Form)
        ' Two timers: the one taking the steps is busy while a step waits on a message box.
        Dim oCajas As New Timer With {.Interval = 50}
        AddHandler oCajas.Tick, Sub() Responde(oRespuestas, aVistas)
        Dim oPaso As New Timer With {.Interval = 300}
        AddHandler oPaso.Tick, Sub()
                                   oPaso.Stop()
                                   If oPasos IsNot Nothing Then oPasos()
                               End Sub
        oCajas.Start()
        oPaso.Start()
        Application.Run(oVentana)
        oCajas.Stop()
        oPaso.Stop()
    End Sub

    Private Sub Responde(ByVal oRespuestas As Queue(Of DialogResult), ByVal aVistas As List(Of Form))
        For Each oCaja As Form In Application.OpenForms.Cast(Of Form).ToList()
            If oCaja.GetType.Name = "MessageBoxForm" AndAlso oCaja.Visible AndAlso Not aVistas.Contains(oCaja) Then
                aVistas.Add(oCaja)
                Mensajes.Add(CStr(oCaja.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oCaja)))
                Dim aBotones As List(Of Button) = oCaja.Controls.OfType(Of Button)().ToList()
                Dim nRespuesta As DialogResult = If(oRespuestas.Count > 0 AndAlso aBotones.Count > 1, oRespuestas.Dequeue(), DialogResult.None)
                aBotones.First(Function(b) b.DialogResult = nRespuesta OrElse (nRespuesta = DialogResult.None AndAlso (b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK))).PerformClick()
            End If
        Next
    End Sub
End Module
