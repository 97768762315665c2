Friend Class Sending
	Inherits System.Windows.Forms.Form
	
    Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelBtn.Click
		
		EfPlotCancel = True
		
	End Sub
	
	Private Sub Sending_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim BUf As String

        Me.Label1.Text = My.Resources.str0542
        Me.CancelBtn.Text = My.Resources.str0543

        ' Any other value keeps the str0542 caption.
        Select Case EobjSetProp.SendProcess
            Case "PlotOut"
                Me.Label1.Text = My.Resources.str1105
            Case "FileOut"
                Me.Label1.Text = My.Resources.str1106
            Case "ReTry"
                Me.Label1.Text = My.Resources.str1107
        End Select

        Me.Label2.Text = "0%"
        Me.Gauge1.Value = 0
        ' Cleared on every load so an earlier cancel cannot stop a new run; the button only sets
        ' it True.
        EfPlotCancel = False

        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)


        ' The timer runs only when a process is set, every 500 ms instead of the designer's 1 ms.
        If EobjSetProp.SendProcess <> "" Then
            Timer1.Interval = 500
            Timer1.Enabled = True

        End If
	End Sub

	''' <summary>
	''' Runs the output once the dialog is up: drawings with layers go out layer by layer with each
	''' layer's condition, others through OutPlot. A finished plotter send then offers the retry
	''' dialog for the same path. The dialog closes afterwards.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Dim root As Short
		Dim done As Boolean

		Timer1.Enabled = False
		fKeepWindow = True
		If LayerDataEdit.CheckLayerDataExists(Eizumenid) = LayerDataEdit.LAYER_EXIST Then root = 1
		If root = 0 Then
			done = OutPlot()
		Else
			done = OutPlotByLayer()
		End If
		If done And EobjSetProp.SendProcess = "PlotOut" And Not EfPlotCancel Then ReTry(root)
		fKeepWindow = False
		If Not Me.IsDisposed Then Me.Close()
	End Sub

	Private fKeepWindow As Boolean

	''' <summary>
	''' The output disposes this form (Sending = Nothing) before Timer1_Tick returns. Mono ends the
	''' modal loop only while the form still has its window, so the window is kept until then.
	''' </summary>
	Protected Overrides Sub DestroyHandle()
		If Not fKeepWindow Then MyBase.DestroyHandle()
	End Sub
End Class
