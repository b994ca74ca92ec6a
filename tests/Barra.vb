Imports soldaVex

''' <summary>The progress window of soldaVex, shown by HacerCopias and Restaurar.</summary>
Public Class Barra

    <Fact()>
    Public Sub ferBarra_muestra_su_texto_y_la_barra_va_y_viene_pasando_un_paso_de_cada_limite()
        Dim oBarra As New ferBarra("Restaurando datos ...", 1, 60)
        Dim aPosiciones As New List(Of Integer)
        AddHandler oBarra.barra.LocationChanged, Sub() aPosiciones.Add(oBarra.barra.Left)
        Ejecuta(oBarra, Sub()
                            Assert.Equal("Restaurando datos ...", oBarra.lblStatus.Text)
                            oBarra.Inicializar()
                            Assert.Equal(New Point(10, 50), oBarra.barra.Location)
                            ' Going right, as when the window opens.
                            oBarra.cOperacion = "+"c
                            aPosiciones.Clear()
                            Dim dHasta As Date = Now.AddSeconds(5)
                            Do While aPosiciones.Count < 10 AndAlso Now < dHasta
                                Application.DoEvents()
                            Loop
                            oBarra.Close()
                        End Sub)
        ' From 10 in steps of 60: it turns once past 235 and once below 10.
        Assert.Equal({70, 130, 190, 250, 190, 130, 70, 10, -50, 10}, aPosiciones.Take(10))
    End Sub
End Class
