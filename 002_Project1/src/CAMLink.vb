' Shows a form centered on the primary screen and closes it after a timed delay. Load sets Timer1
' to 2000 ms. Its first tick stops Timer1 and starts Timer2, whose tick closes the form.
Option Strict Off
Option Explicit On
Partial Friend Class CAMLink

    Const ImageH As Short = 495
	Const hx1 As Short = -100
	Const hx2 As Short = 2000
	Const hx3 As Short = 2300
	Const hx4 As Short = 4700
	Const hx5 As Short = 5900
	Const hx6 As Short = 7100
	Const Hy As Short = 900

    Private Sub CAMLink_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
            Timer1.Interval = 2000
            ' Half the screen size minus half the form size centers the form; a 1920-wide screen
            ' and a 400-wide form give Left = 760.
            Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2)
            Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2)
            Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves the mouse pointer to an offset measured from the form's top-left corner.
    ''' </summary>
    Private Sub Image1(ByRef sx As Short, ByRef sy As Short)

        SetCursorPos(Me.Left + sx, Me.Top + sy)

    End Sub
    Private Sub CAMLink_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Timer2.Enabled = True
    End Sub

	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        Me.Close()
    End Sub
End Class
