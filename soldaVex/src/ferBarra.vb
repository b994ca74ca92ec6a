''' <summary>
''' Shows a waiting message while a bar slides back and forth across the form on a timer. The
''' constructors store the label text, step size and timer interval, and the Load handler shows the
''' text and starts the timer. Each tick moves the bar by Incremento pixels and reverses it once it
''' passes MaxPosBarra or drops below MinPosBarra. Inicializar puts the bar back at the left bound.
''' </summary>
Public Class ferBarra

    Friend cTxtLabel As String = ""
    Friend MinPosBarra As Integer = 10
    Friend MaxPosBarra As Integer = 235
    Friend PosFija As Integer = 50
    ''' <summary>
    ''' Current direction: '+' moves the bar right and '-' moves it left.
    ''' </summary>
    Friend cOperacion As Char = "+"c
    Friend nIncremento As Integer
    Friend nInterval As Integer

    Public Property Incremento() As Integer
        Get
            Return Me.nIncremento
        End Get
        Set(ByVal Value As Integer)
            Me.nIncremento = Value
        End Set
    End Property

    Public Property Intervalo() As Integer
        Get
            Return Me.nInterval
        End Get
        Set(ByVal Value As Integer)
            Me.nInterval = Value
            ' The setter uses Timer, so Intervalo must be set after InitializeComponent has
            ' created it.
            Me.Timer.Interval = Value
        End Set
    End Property

    Public Sub New()
        ' Defaults to a 1 ms interval and a 2 px step.
        MyClass.New("Espere un momento por favor ...", 1, 2)
    End Sub

    Public Sub New(ByVal cTextLabel As String)
        MyClass.New(cTextLabel, 1, 2)
    End Sub

    Public Sub New(ByVal cTextLabel As String, ByVal nInter As Integer)
        MyClass.New(cTextLabel, nInter, 2)
    End Sub

    Public Sub New(ByVal cTextLabel As String, ByVal nInter As Integer, ByVal nInc As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        cTxtLabel = cTextLabel
        Me.Incremento = nInc
        Me.Intervalo = nInter
    End Sub

    Private Sub ferBarra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblStatus.Text = cTxtLabel
        Timer.Enabled = True
        Timer.Start()
        barra.BringToFront()
        lblStatus.Refresh()
        Me.Refresh()
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Dim nuevaPos As Point = New Point
        ' Bounds are checked before moving, so the bar can overshoot by one step. For example,
        ' from X=235 with step 2 it moves to 237, then flips and returns to 235.
        If barra.Location.X > MaxPosBarra Then
            cOperacion = "-"c
        End If
        If barra.Location.X < MinPosBarra Then
            cOperacion = "+"c
        End If
        If cOperacion = "+" Then
            nuevaPos.X = barra.Location.X + Me.nIncremento
        Else
            nuevaPos.X = barra.Location.X - Me.nIncremento
        End If
        nuevaPos.Y = barra.Location.Y
        barra.Location = nuevaPos
        barra.Refresh()
    End Sub

    Public Sub Inicializar()
        ' The direction is not reset, so the bar may keep moving left until it drops below
        ' MinPosBarra.
        barra.Location = New Point(MinPosBarra, PosFija)
        barra.Refresh()
    End Sub
End Class
