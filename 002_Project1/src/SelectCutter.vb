''' <summary>
''' Lets the user pick a cutter from the rows of CondSet.grdPEN and passes the choice back through
''' EobjSetProp. Loading fills List1 and iCutterID side by side, so a list index is also an ID
''' index, and preselects the entry named by TempCutterName. OK stores the ID and name and closes,
''' and Cancel sets Err.Number to 1 before closing.
''' </summary>
Friend Class SelectCutter
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Holds each listed cutter's ID at the same index as its List1 entry, with slots 0 to 100.
	''' </summary>
	Private iCutterID(100) as short
	Private iSelID as short
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        If List1.SelectedIndex = -1 Then
            MsgBox(My.Resources.str1067)
        Else
            EobjSetProp.TempCutterID = iCutterID(List1.SelectedIndex)
            EobjSetProp.TempCutterName = List1.Items(List1.SelectedIndex)
            Me.Close()
        End If
		
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		
		Err.Number = 1
		Me.Close()
		
	End Sub
	
	Private Sub SelectCutter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        Dim BUf As String
        Dim iCount As short
		
        Me.Text = My.Resources.str0541
        Me.Command2.Text = My.Resources.str0307
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)

        List1.Items.Clear()

        ' Stops one row short of the grid's row count, so the grid's last row is never listed.
        For iCount = 0 To CondSet.grdPEN.Rows.Count - 2
		    iCutterID(iCount) = CondSet.grdPEN(0,iCount).Value
            List1.Items.Add((CondSet.grdPEN(1, iCount).Value))
        Next

        Buf = My.Resources.str1037

        If EobjSetProp.TempCutterName <> "" And EobjSetProp.TempCutterName <> Buf Then
            iCount = 0
            Do Until iCount >= List1.Items.Count OrElse List1.Items(iCount) = EobjSetProp.TempCutterName
                iCount = iCount + 1
            Loop
            If iCount < List1.Items.Count Then List1.SelectedIndex = iCount
        End If
	End Sub
End Class
