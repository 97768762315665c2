' Builds HTML reports from the grids on the CondSet form and opens them with the shell. On load
' the form centres itself, applies resource texts, fills the output choice list and the page range
' defaults, and calls dbOpen. Print_Report_Click parses an inclusive page range and sends it to
' ViewConditions for the first list choice or to ViewDetails for any other. Each report copies an
' HTML template from the application folder to a fixed output file, appends markup through VB file
' number 1, closes the file in a Finally block and then launches the output. The Enter and
' MouseDown handlers share one flag per range box so that clicking into the box leaves its whole
' text selected.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System
Friend Class DBPRINT
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Template for the conditions report; it is joined to the application folder with an explicit
	''' backslash.
	''' </summary>
	Const ConbiFile As String = "CutConbi.htm"
	''' <summary>
	''' Template for the details report, joined the same way as ConbiFile.
	''' </summary>
	Const CondDFile As String = "CutCondD.htm"
	''' <summary>
	''' Win32 ShellExecute, used to open each finished report with the program the system associates
	''' with its file type.
	''' </summary>
	Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
	''' <summary>
	''' Output paths begin with a backslash, so they are appended straight to DirectoryPath, unlike
	''' the template names.
	''' </summary>
	Const ViewFileD As String = "\DataBaseD.htm"
	Const ViewFileC As String = "\DataBaseC.htm"
	''' <summary>
	''' Set when RangeStart gains focus while a mouse button is down; the next MouseDown consumes
	''' it.
	''' </summary>
	Private bClickAllSelectFlag_RangeStart As Boolean
	Private bClickAllSelectFlag_RangeEnd As Boolean
	
	Private Sub DBPRINT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Only X and Y are applied, so the zero width and height are ignored. For a
		' 1920-pixel-wide screen and a 600-pixel form, X = (1920 - 600) / 2 = 660.
		Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        Me.Text = My.Resources.str0430
        Me.Label2.Text = My.Resources.str0432
        Me.Label5.Text = My.Resources.str0433
        Me.Label6.Text = My.Resources.str0434
        Me.Label7.Text = My.Resources.str0435
        Me.Print_Report.Text = My.Resources.str0436
        Me.canbtn.Text = My.Resources.str0307

        ' Clears both flags so that no stale click state is carried into this form instance.
        bClickAllSelectFlag_RangeStart = False
		bClickAllSelectFlag_RangeEnd = False
		
		'ComboBoxの初期化
		frminit()
		'データベースのオープン
		Call dbOpen()
	End Sub
	
    ''' <summary>
    ''' Adds the two report choices once. Print_Report_Click treats the first entry (str0437) as the
    ''' conditions report and anything else as details, so the order of these Add calls matters.
    ''' </summary>
    Private Sub frminit()
        '内容選択リスト
        OutputList.Items.Add(System.Convert.ToString(My.Resources.str0437))
        OutputList.Items.Add(System.Convert.ToString(My.Resources.str0438))
        ' Selecting index 0 makes the conditions report the default.
        OutputList.SelectedIndex = 0


        '範囲(開始、終了)
        RangeStart.Text = "1"
        ' Defaults to page range 1 to 999; both ends are inclusive filters on page numbers.
        RangeEnd.Text = "999"
    End Sub
	
	''' <summary>
	''' Restores the same defaults as frminit without adding the list items again.
	''' </summary>
	Private Sub frmrenew()
		'内容選択リスト
		OutputList.SelectedIndex = 0
		
		'範囲(開始、終了)
		RangeStart.Text = "1"
		RangeEnd.Text = "999"
	End Sub
	
	
	Private Sub OutputList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OutputList.SelectedIndexChanged
		
	End Sub
	
	Private Sub Print_Report_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Print_Report.Click
		
		'範囲開始・終了ページの取得
		Dim iStartPage As Short
		Dim iEndPage As Short
		
		' TryParse reports a bad value through its result rather than an error, so the early
		' returns below handle empty, non-numeric or out-of-Short-range text and produce no
		' report.
		On Error GoTo L0
		If Not Short.TryParse(RangeStart.Text, iStartPage) Then Return
		If Not Short.TryParse(RangeEnd.Text, iEndPage) Then Return
L0: 
		On Error GoTo 0
		'内容：条件設定一覧
		Dim sOutput As String
        sOutput = My.Resources.str0437
        ' Compares the displayed text with the resource string, not the index, so the entry added
        ' first in frminit selects the conditions report.
        If OutputList.Text = sOutput Then
            ' If the start page is greater than the end page, no row matches and the report holds
            ' only the closing tags.
            ViewConditions(iStartPage, iEndPage)
        Else
            '内容：詳細一覧
            ViewDetails(iStartPage, iEndPage)
        End If
	End Sub
	
	Private Sub canbtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles canbtn.Click
		
		Me.Close()
	End Sub
	
	
	''' <summary>
	''' Selecting all on focus covers keyboard entry. When focus came from a mouse press, the flag
	''' is set so that MouseDown selects all again after the click.
	''' </summary>
	Private Sub RangeEnd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RangeEnd.Enter
		RangeEnd.SelectAll()
		If System.Windows.Forms.Control.MouseButtons = System.Windows.Forms.MouseButtons.None Then
			Return
		End If
		bClickAllSelectFlag_RangeEnd = True
	End Sub

	Private Sub RangeEnd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RangeEnd.MouseDown
		' Works only once per mouse entry because the flag is cleared, so later clicks inside the
		' box place the caret normally.
		If bClickAllSelectFlag_RangeEnd = True Then
			RangeEnd.SelectAll()
			bClickAllSelectFlag_RangeEnd = False
		End If
	End Sub
	''' <summary>
	''' Same focus handling as RangeEnd_Enter, using the RangeStart flag.
	''' </summary>
	Private Sub RangeStart_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RangeStart.Enter
		RangeStart.SelectAll()
		If System.Windows.Forms.Control.MouseButtons = System.Windows.Forms.MouseButtons.None Then
			Return
		End If
		bClickAllSelectFlag_RangeStart = True
	End Sub
	
	Private Sub RangeStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RangeStart.MouseDown
		If bClickAllSelectFlag_RangeStart = True Then
			RangeStart.SelectAll()
			bClickAllSelectFlag_RangeStart = False
		End If
	End Sub
	
	
	
	''' <summary>
	''' Writes one four-row HTML table for each grdCondSet row whose page number matches a grdZAI
	''' row inside the range. It pulls the material text from grdZAI and the thickness text from
	''' grdATU, and appends everything to the copy of the conditions template.
	''' </summary>
	Private Sub ViewConditions(ByRef iStartPage As Short, ByRef iEndPage As Short)
		Dim fi As Short
		Dim irow As Short
		Dim aPrintdata As String
		
		Dim RowCountZAI As Integer
		Dim RowCountCondSet As Integer
		Dim KeyPageNo As Short
		Dim i2 As Short
		Dim sZaiinfo As String
		Dim sKatsuku As String
		
		Dim sFile As String
		Dim sFile2 As String
		
        Dim sCondName As String
		
		' Every table written below opens with this tag and closes itself, so the copied template
		' only has to supply what comes before the first table.
		Const START_ITEM As String = "<table border=""1"" bordercolordark=""#000000"">"
		Const Endflame As String = "</body>" & vbCrLf & "</html>"
		
		Const SItemend As String = "</td>"
		Const ItemstartStr As String = "    <td width="""
		
		' The template stays unchanged and each run starts from a fresh copy, so output from an
		' earlier run is not carried into this one.
		sFile = My.Application.Info.DirectoryPath & "\" & ConbiFile
		sFile2 = My.Application.Info.DirectoryPath & ViewFileC
		
		'コピー
		FileCopy(sFile, sFile2)
		' File number 1 is hard-coded here and in ViewDetails; the Finally block releases it even
		' if the loop throws.
		FileOpen(1, sFile2, OpenMode.Append)
		Try
		
		'条件設定一覧
		RowCountZAI = CondSet.grdZAI.Rows.Count
		
        ' Stops at Count - 2, so the grid's final row is never read.
        For irow = 0 To RowCountZAI - 2
            KeyPageNo = CondSet.grdZAI.Item(0, irow).Value
            ' Column 0 of grdZAI is the page number that the range filter tests; column 1 is the
            ' material text shown in the header cell.
            If KeyPageNo >= iStartPage And KeyPageNo <= iEndPage Then
                sZaiinfo = CondSet.grdZAI.Item(1, irow).Value
                RowCountCondSet = CondSet.grdCondSet.Rows.Count
                ' Inner scan for every grdCondSet row whose column 0 matches the page, so one page
                ' can produce several tables.
                For fi = 0 To RowCountCondSet - 2
                    If KeyPageNo = CShort(CondSet.grdCondSet.Item(0, fi).Value) Then

                        i2 = CondSet.grdCondSet.Item(1, fi).Value
                        ' The line after this call reads whatever row of grdATU is current once
                        ' FindThickness returns, so that call must leave the wanted row current.
                        Call FindThickness(i2)

                        ' Keeps the current row of grdATU but moves the current cell to column 1,
                        ' the column read for the thickness text.
                        CondSet.grdATU.CurrentCell = CondSet.grdATU.Item(1, CondSet.grdATU.CurrentCell.RowIndex)
                        sKatsuku = CondSet.grdATU.Item(1, CondSet.grdATU.CurrentCell.RowIndex).Value

                        sCondName = CondSet.grdCondSet.Item(2, fi).Value

                        'TableｽﾀｰﾄﾀｸﾞHTML文書に書く
                        PrintLine(1, START_ITEM)
                        '<tr>ﾀｸﾞHTML文書に書く
                        aPrintdata = "  <tr>"
                        PrintLine(1, aPrintdata)

                        '条件名　****************************
                        aPrintdata = ItemstartStr & "30"" rowspan=""4"">" & sCondName & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "" & """ colspan=""15"">" & sZaiinfo & SItemend
                        PrintLine(1, aPrintdata)

                        '</tr>ﾀｸﾞHTML文書に書く
                        '<tr>ﾀｸﾞHTML文書に書く
                        aPrintdata = "  </tr>" & vbCrLf & "  <tr>"
                        ' Second row: thickness, then the grdCondSet values in the fixed column
                        ' order below. Columns 14 and 10 and 13 in the next row each span two
                        ' cells.
                        PrintLine(1, aPrintdata)
                        aPrintdata = ItemstartStr & "" & """ colspan=""2"">" & sKatsuku & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(33, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(34, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(3, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(4, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "" & """ colspan=""2"">" & CondSet.grdCondSet.Item(14, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(5, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(6, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(7, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(9, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(35, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(38, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(41, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        ''*******************************************************************************
                        aPrintdata = "  </tr>" & vbCrLf & "  <tr>"
                        PrintLine(1, aPrintdata)
                        aPrintdata = ItemstartStr & "" & """ colspan=""2"">" & CondSet.grdCondSet.Item(10, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(11, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(12, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "" & """ colspan=""2"">" & CondSet.grdCondSet.Item(13, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(15, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(16, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(17, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(18, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(19, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(20, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(36, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(39, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        ''*******************************************************************************
                        aPrintdata = "  </tr>" & vbCrLf & "  <tr>"
                        PrintLine(1, aPrintdata)
                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(21, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(22, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(23, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(24, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(25, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(26, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(27, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(28, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(29, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(30, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(31, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        ' Moves grdCondSet's current cell to column 32 of this row as a side
                        ' effect before the value is written.
                        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet.Item(32, fi)
                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(32, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(37, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "100"">" & CondSet.grdCondSet.Item(40, fi).Value & SItemend
                        PrintLine(1, aPrintdata)

                        ' Closes this condition's table; the loop may start another one for the
                        ' next match.
                        aPrintdata = "  </tr>" & vbCrLf & "</table>" & vbCrLf
                        PrintLine(1, aPrintdata)

                    End If
                Next fi
            End If

		Next irow
		
		
		' Closing body and html tags are written once, after all tables.
		aPrintdata = Endflame
		PrintLine(1, aPrintdata)
		Finally
		FileClose(1)
		End Try
		' This runs only after the Try block has completed. An exception in the loop passes out
		' after the file is closed, and the report is not opened. A show command of 1 opens the
		' window normally.
		ShellExecute(IntPtr.Zero, "open", sFile2, 0, My.Application.Info.DirectoryPath, 1)
	End Sub
	
	
	''' <summary>
	''' Writes one 13-cell table row for each grdJoken row whose column 0 equals column 2 of a
	''' grdCondSet row and lies in the range. The material comes from grdZAI through FindMaterial
	''' and the thickness from grdATU through FindThickness.
	''' </summary>
	Private Sub ViewDetails(ByRef iStartPage As Short, ByRef iEndPage As Short)
		Dim fi2 As Short
		Dim irow As Short
		
		Dim RowCountZAI As Integer
        Dim RowCountJoken As Integer
		
		Dim aPrintdata As String
		
		Dim KeyPageNo As Short
		Dim KeyCondNo As Short
		Dim KeyJokenNo As Short
		Dim sZaiinfo As String
		Dim sKatsuku As String
		Dim sFile As String
		Dim sFile2 As String
		
		
		Const ItemstartStr As String = "    <td width="""
		' Ends the width attribute, sets a fixed cell height and adds a space before each cell's
		' value.
		Const S_width As String = """ height=""9"">" & " "
		
		sFile = My.Application.Info.DirectoryPath & "\" & CondDFile
		sFile2 = My.Application.Info.DirectoryPath & ViewFileD
		
		'コピー
		FileCopy(sFile, sFile2)
		FileOpen(1, sFile2, OpenMode.Append)
		Try
		
		'条件設定一覧
		RowCountZAI = CondSet.grdCondSet.Rows.Count
        Dim i2 As Short
		
        ' Outer loop over grdCondSet, skipping its final row, the same way ViewConditions skips
        ' the last grdZAI row.
        For irow = 0 To RowCountZAI - 2
            KeyPageNo = CondSet.grdCondSet.Item(2, irow).Value
            RowCountJoken = CondSet.grdJoken.Rows.Count
            For fi2 = 0 To RowCountJoken - 2
                KeyCondNo = CondSet.grdJoken.Item(0, fi2).Value
                If KeyPageNo = KeyCondNo Then
                    ' Unlike ViewConditions, the range is tested against the grdJoken number, not
                    ' against a grdZAI page number.
                    If KeyCondNo >= iStartPage And KeyCondNo <= iEndPage Then
                        i2 = FindCondSetID(KeyCondNo)
                        KeyJokenNo = CondSet.grdCondSet.Item(0, irow).Value
                        ' The material lookup is keyed by column 0 of the grdCondSet row, and the
                        ' next lines read whichever grdZAI row is current after the call.
                        Call FindMaterial(KeyJokenNo)

                        CondSet.grdZAI.CurrentCell = CondSet.grdZAI.Item(1, CondSet.grdZAI.CurrentCell.RowIndex)
                        sZaiinfo = CondSet.grdZAI.Item(1, CondSet.grdZAI.CurrentCell.RowIndex).Value

                        ' Moves grdCondSet's current cell to column 1 of this row before the
                        ' thickness value is read from it.
                        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet.Item(1, irow)

                        Dim iThickness As Short
                        iThickness = CondSet.grdCondSet.Item(1, irow).Value
                        Call FindThickness(iThickness)


                        ' As in ViewConditions, the thickness text is taken from column 1 of
                        ' grdATU's current row once FindThickness has run.
                        CondSet.grdATU.CurrentCell = CondSet.grdATU.Item(1, CondSet.grdATU.CurrentCell.RowIndex)
                        sKatsuku = CondSet.grdATU.Item(1, CondSet.grdATU.CurrentCell.RowIndex).Value


                        '<tr>ﾀｸﾞHTML文書に書く
                        aPrintdata = "  <tr>"
                        PrintLine(1, aPrintdata)

                        '判別No　****************************
                        aPrintdata = ItemstartStr & "30" & S_width & CondSet.grdJoken.Item(0, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "260" & S_width & sZaiinfo & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & sKatsuku & "</td>"
                        PrintLine(1, aPrintdata)

                        ' Column 42 of grdCondSet is written between the thickness and the
                        ' grdJoken values.
                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdCondSet.Item(42, irow).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(1, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(2, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(3, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(4, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(5, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        CondSet.grdJoken.CurrentCell = CondSet.grdJoken.Item(6, fi2)
                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(6, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        ' Column 7 is written as a word: the string "0" gives アップカット and any other
                        ' value gives ダウンカット.
                        If CondSet.grdJoken.Item(7, fi2).Value = "0" Then
                            aPrintdata = ItemstartStr & "47" & S_width & "アップカット</td>"
                        Else
                            aPrintdata = ItemstartStr & "47" & S_width & "ダウンカット</td>"
                        End If
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(8, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        aPrintdata = ItemstartStr & "47" & S_width & CondSet.grdJoken.Item(9, fi2).Value & "</td>"
                        PrintLine(1, aPrintdata)

                        '</tr>ﾀｸﾞHTML文書に書く
                        aPrintdata = "  </tr>"
                        PrintLine(1, aPrintdata)

                    End If

                End If

            Next fi2

        Next irow
		
		' Closes the table that the template opened, then the body and html.
		aPrintdata = "</table>" & vbCrLf & "</body>" & vbCrLf & "</html>"
		PrintLine(1, aPrintdata)
		Finally
		FileClose(1)
		End Try
		' As in ViewConditions, the report opens only if nothing threw while it was written.
		ShellExecute(IntPtr.Zero, "open", sFile2, 0, My.Application.Info.DirectoryPath, 1)
	End Sub
End Class
