' Erases a rewritable disc in the drive given to the constructor, through the NEROLib library.
' Loading checks that the drive is ready and then selects the first erase type. Each change of
' type sets lQuick and shows the drive's estimated erase time. The erase button asks for
' confirmation, starts the timer and calls EraseDisc. The drive's OnDoneErase event then
' re-enables the controls, stops the timer, reports the result and closes the form.
Option Strict Off
Option Explicit On 
Imports NEROLib
Public Class frmBorraCDRW

    Friend WithEvents nero As NEROLib.Nero = New Nero
    Friend drives As NEROLib.INeroDrives
    Friend WithEvents drive As NEROLib.NeroDrive
    ''' <summary>
    ''' True means quick erase: combo index 0 keeps it True, and any other index selects a full
    ''' erase.
    ''' </summary>
    Friend lQuick As Boolean = True
    ''' <summary>
    ''' Elapsed seconds shown in lblTiempo, grown by 0.1 on each timer tick.
    ''' </summary>
    Friend nTiempo As Double = 0

	Public Sub New(ByVal drv As INeroDrive)
		MyBase.New()

		'Llamada necesaria para el Diseñador de Windows Forms.
		InitializeComponent()
        drive = drv

	End Sub

    Private Sub frmBorraCDRW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Application.DoEvents()
        If Not drive.DeviceReady Then
            MessageBox.Show("No está lista la unidad. No se puede realizar el borrado", "Borrar disco regrabable", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Me.Dispose()
        Else
            ' Setting the index raises SelectedIndexChanged, which fills lblEstimado before the
            ' user acts.
            cmbTipo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Undoes everything btnGrabar_Click disabled, and Ok from the drive selects the success or
    ''' failure message.
    ''' </summary>
    Private Sub drive_OnDoneErase(ByRef Ok As Boolean) Handles drive.OnDoneErase
        btnGrabar.Enabled = True
        btnCancelar.Enabled = True
        cmbTipo.Enabled = True
        Me.Timer.Stop()
        Me.Timer.Enabled = False
        If Ok Then
            MessageBox.Show("El proceso de borrado ha concluido satisfactoriamente", "Borrar discco regrabable", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("El proceso de borrado ha fallado", "Borrar discco regrabable", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Me.Close()
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        nTiempo = nTiempo + 1 / 10
        ' Example: nTiempo 75.3 rounds to 75, so minutes are Int(75/60) = 1 and seconds are 75 Mod
        ' 60 = 15, each passed to Num_For with 2.
        Me.lblTiempo.Text = Num_For(Int(MathRound(nTiempo, 0) / 60), 2) & ":" & Num_For(MathRound(nTiempo, 0) Mod 60, 2)
        Me.lblTiempo.Refresh()
    End Sub

    Private Sub cmbTipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged
        Try
            If cmbTipo.SelectedIndex = 0 Then
                lQuick = True
            Else
                lQuick = False
            End If
            ' Minutes use integer division by 60 and seconds use Mod 60, so 150 gives 2 and 30.
            Me.lblEstimado.Text = Num_For(Int(drive.CDRWErasingTime(lQuick) \ 60), 2) & ":" & Num_For(MathRound(drive.CDRWErasingTime(lQuick) Mod 60, 0), 2)
            Me.lblEstimado.Refresh()
        Catch ex As Exception

            ' This error code is reported as a disc that is not a CD-RW, and any other error shows
            ' its own message.
            If Err.Number = &H80040216 Then
                MessageBox.Show("El disco no es un CD-RW", "Borrar CD", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Else
                MessageBox.Show(ex.Message, "Borrar disco regrabable", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Dim lResp As DialogResult
        Try
            btnGrabar.Enabled = False
            btnCancelar.Enabled = False
            cmbTipo.Enabled = False
            lResp = MessageBox.Show("Se borrarán todos los datos que contiene el disco. ¿ Desea continuar ?", "Borrar disco regrabable", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Either Yes or OK counts as consent, and on refusal the controls are restored.
            If lResp = DialogResult.Yes Or lResp = DialogResult.OK Then
                Timer.Enabled = True
                Timer.Start()
                drive.EraseDisc(lQuick, NERO_ERASE_MODE.NERO_ERASE_MODE_DISABLE_EJECT)
            Else
                btnGrabar.Enabled = True
                btnCancelar.Enabled = True
                cmbTipo.Enabled = True
            End If
        Catch ex As Exception
            If Err.Number <> &H80040216 Then
                MessageBox.Show(ex.Message, "Borrar disco regrabable", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("El disco no es un CD-RW", "Borrar CD", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' After an error only the cancel button is re-enabled, while the erase button and the
            ' type combo stay disabled.
            btnCancelar.Enabled = True
            Me.Timer.Enabled = False
            Me.Timer.Stop()
        End Try
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim lResp As DialogResult
        lResp = MessageBox.Show("¿ Desea anular el proceso de borrado ?", "Borrar disco regrabable", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If lResp = DialogResult.Yes Or lResp = DialogResult.OK Then
            Me.Close()
        End If
    End Sub
End Class
