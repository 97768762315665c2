Option Strict Off
Option Explicit On

Partial Friend Class Form1
    ''' <summary>
    ''' Every edit mode takes its click here, through the current editor's Edit_point1: H_flag 0
    ''' selects (and marks the press point as the base of a drag move or Ctrl-drag copy), 1 places
    ''' a read drawing, 2 an added MDT2, 3/5/6 take the base and target points of move or link
    ''' copy, rotate and scale, 4 the work-area origin, 9 zoom or pan, 10 a comment, 15/16/18/21
    ''' the order, direction, start point and split picks. MouseMove and MouseUp (Edit_point2)
    ''' finish drags and boxes. The right button ends zoom/pan, opens the edit context menu when
    ''' no mode is active, and otherwise cancels the mode as Esc does.
    ''' </summary>
    Public Sub Form1_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim sx As Single = VB6Compatibility.FromPixelsX(eventArgs.X, VB6Compatibility.ScaleMode.Millimeters)
        Dim sy As Single = VB6Compatibility.FromPixelsY(eventArgs.Y, VB6Compatibility.ScaleMode.Millimeters)

        On Error GoTo ErrLabel

        EShift = Shift

        '最初のカレントMDIフォーム起動時の実行回避
        If eizumenid <> CShort(Me.Tag) Then Exit Sub

        Mouse_DownX = sx
        Mouse_DownY = sy
        Call MouseDWcrl()
        DownX = Mouse_DownX
        DownY = Mouse_DownY

        If Button = 2 Then
            If H_flag = 9 Then
                Call E_DataEdit.Catch_Shokika()
            ElseIf H_flag = 0 Then
                MDIForm1.ContextMenuStrip1.Show(Me, eventArgs.Location)
            Else
                Call Form1_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Escape))
            End If
            Exit Sub
        End If
        If Button <> 1 Then Exit Sub

        Call E_DataEdit.Edit_point1(DownX, DownY, Shift)

        If H_flag = 0 Then
            KaniFlag = False
            If SeekCount <> 0 Or SeekCountGroup <> 0 Then
                jele3(0).WK_HL = DownX - jele3(eizumenid).Kitenx
                jele3(0).WK_VR = (VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY) - jele3(eizumenid).Kiteny
            End If
        ElseIf H_flag = 4 Then
            ' The work-area origin is set; the mode ends with this click.
            Call GlobalIni()
        End If

        If ShokikaFlag = True And H_flag <> 9 Then
            Call ReleaseEditData()
            E_DataEdit = New EditData
            ShokikaFlag = False
        End If

ErrLabel:
    End Sub
End Class
