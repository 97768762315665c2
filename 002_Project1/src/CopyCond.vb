' Lets the user pick a material and then a thickness that has no condition set yet, reading both
' lists from the grids of the CondSet form. On load, LoadZai and LoadAtu fill parallel code/value
' arrays from grdZAI and grdATU, and the material combo is filled in the same order. Choosing a
' material refills the thickness combo in ascending order with only those thicknesses for which
' FindCondSet returns -1. OK stores the chosen codes and names in shared variables, and Cancel
' sets EfCancel. CopyTable adds a copy of a grdCondSet row under a new condition number, which
' CopyRecord then reuses for the grdJoken rows it duplicates, so CopyTable must run first.
Friend Partial Class CopyCond
	Inherits System.Windows.Forms.Form
	' 母材選択のコード
	Dim AtuNameList() As Single '厚さ
	''' <summary>
	''' Sized by LoadAtu to AtuCount + 1 entries, and reset to 1 for the first AtuCount entries
	''' whenever a material is chosen.
	''' </summary>
	Dim AtuMakeList() As Byte   '存在フラグ
	''' <summary>
	''' Set by LoadAtu to grdATU's row count, which is one more than the number of filled entries,
	''' so loops that want only filled entries stop at AtuCount - 2.
	''' </summary>
	Dim AtuCount As Integer     '厚さの数

	' 材質のコード
	Dim ZaiCodeList() As Integer

	' 厚さのコード
	Dim AtuCodeList() As Integer

	' 条件番号入力用配列

	Dim tbPress(100) As Short
	''' <summary>
	''' Buffers for one condition's grdJoken rows, filled by CopyRecord at indexes 0 to 100;
	''' CopyTable declares a local tbSpeed that hides this field.
	''' </summary>
	Dim tbSpeed(100) As Single
	Dim tbCount(100) As Short

	Dim tbCutNo(100) As Short
	Dim tbToolNo(100) As Short
	Dim tbDown(100) As Single
	Dim tbCutDir(100) As Short
	Dim tbRpm(100) As Single
	Dim tbZSpped(100) As Short
	Dim tbVuncut(100) As Short
	Dim tbVOffset(100) As Short


	''' <summary>
	''' Set by CopyTable and read by CopyRecord, so both copies use the same new condition number.
	''' </summary>
	Dim NewCondNo As Short	'add 2005/12/09

    Private Sub AtuCopy_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AtuCopy.SelectedIndexChanged


        ' SelectedIndex is -1 after the list is cleared or the selection is reset, and OK must
        ' stay disabled then.
        If AtuCopy.SelectedIndex = -1 Then Exit Sub


        OkBtn.Enabled = True

    End Sub

    Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelBtn.Click

		' The OK path closes without touching this flag, so only Cancel sets it here.
		EfCancel = True

		Me.Close()

	End Sub

	'UPGRADE_WARNING: Formの自動インスタンス管理を利用するイベント Form.Load はクリック バックアップ モードでトリガされます。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'をクリックしてください。
    Private Sub CopyCond_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Every caption comes from resources, so the strings can be changed without touching the
        ' code.
        Me.Text = My.Resources.str0340
        Label1.Text = My.Resources.str0341
        Label2.Text = My.Resources.str0312
        Label3.Text = My.Resources.str0313
        CancelBtn.Text = My.Resources.str0307
        ''フォームの中央表示'''''''''''''''''''''''''''''''
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        ''''''''''''''''''''''''''''''''''''''''''''''''''

        ZaiCopy.Items.Clear()
		AtuCopy.Items.Clear()
		
		
		
		' LoadZai must run before any material is chosen, because ZaiCopy_SelectedIndexChanged and
		' OKBtn_Click index ZaiCodeList by the combo's SelectedIndex.
		LoadZai()
		LoadAtu()
		
	End Sub
	
	Private Sub CopyCond_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
	End Sub
	
    Private Sub OKBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkBtn.Click

        Dim I As Integer


        ' Index i of ZaiCodeList matches item i of ZaiCopy because LoadZai adds both in the same
        ' order.
        EiCopyMtlID = ZaiCodeList(ZaiCopy.SelectedIndex)

        ' The thickness code is found by matching the combo text against CStr of each stored
        ' value; AtuCopy items were built with CStr of the same values, so they match exactly.
        For I = 0 To AtuCount - 1


            ' AtuCopy items were made with CStr of these same values, so the text matches CStr
            ' of the value. If nothing matches, EiCopyTickID keeps its previous value.
            If AtuCopy.Text = CStr(AtuNameList(I)) Then

                EiCopyTickID = AtuCodeList(I)

                Exit For


            End If

        Next I


        ' The display texts are passed back alongside the codes.
        EsCopyMtlName = ZaiCopy.Text
        EsCopyTickName = AtuCopy.Text

        Me.Close()

	End Sub
	''' <summary>
	''' Reads material codes from column 0 and names from column 1 of grdZAI, moving the grid's
	''' current cell to each cell to read it.
	''' </summary>
	Private Sub LoadZai()
		
		Dim i As Integer
		Dim rNo As Short
		
		' With 5 grid rows rNo is 6, the array gets indexes 0 to 6 and the loop below runs i = 1
		' to 4, reading rows 0 to 3; the last grid row is never read.
		rNo = CondSet.grdZAI.Rows.Count + 1
		ReDim Preserve ZaiCodeList(rNo)
		
		For i = 1 To rNo - 2
			CondSet.grdZAI.CurrentCell = CondSet.grdZAI(0, i - 1)
			' CShort means a non-numeric code cell raises a conversion error and stops the load.
			ZaiCodeList(i - 1) = CShort(CondSet.grdZAI.CurrentCell.Value)
			CondSet.grdZAI.CurrentCell = CondSet.grdZAI(1, CondSet.grdZAI.CurrentCell.RowIndex)
			' Names are added in row order, keeping item index equal to the ZaiCodeList index.
			ZaiCopy.Items.Add((CondSet.grdZAI.CurrentCell.Value))
		Next i
		
	End Sub
	
	''' <summary>
	''' Reads thickness codes from column 0 and thickness values from column 1 of grdATU into the
	''' parallel arrays, skipping the last grid row just as LoadZai does.
	''' </summary>
	Private Sub LoadAtu()
        Dim I As Integer
		Dim rNo As Short

		rNo = CondSet.grdATU.Rows.Count + 1

        ' Both arrays get two spare entries beyond rNo, so indexes up to AtuCount stay in range.
        ReDim Preserve AtuNameList(rNo + 1), AtuCodeList(rNo + 1)

        For I = 1 To rNo - 2

            CondSet.grdATU.CurrentCell = CondSet.grdATU(0, I - 1)
            AtuCodeList(I - 1) = CShort(CondSet.grdATU.CurrentCell.Value)
            CondSet.grdATU.CurrentCell = CondSet.grdATU(1, I - 1)
            ' Val turns the cell text into a number; text that is not numeric gives 0.
            AtuNameList(I - 1) = Val(CondSet.grdATU.CurrentCell.Value)

        Next I

        ' After the loop the counter is one past its last value: with 5 rows the loop runs 1 to 4
        ' and ends with I = 5, so AtuCount is 5 while only entries 0 to 3 are filled. With 0 rows
        ' the loop does not run and AtuCount is 1.
        AtuCount = I

        ReDim AtuMakeList(I)

    End Sub

    ' ======= A000 =================================
    Private Sub ZaiCopy_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZaiCopy.SelectedIndexChanged


        ' Clearing or resetting the combo raises this event with -1, and then there is nothing to
        ' list.
        If ZaiCopy.SelectedIndex = -1 Then Exit Sub

        ' ======= A001 =================================
        Dim s As Integer
        Dim SetData As Integer
        Dim tNo As Integer
        Dim CondNo As Short
        Dim JC As Short
        Dim JTNo As Short
        Dim Idx As Short

        For s = 0 To AtuCount - 1

            AtuMakeList(s) = 1

        Next s


        ' The thickness list is rebuilt for every material, and OK stays disabled until a
        ' thickness is picked again.
        AtuCopy.Items.Clear()

        OkBtn.Enabled = False

        ' Holds the material code, which becomes the first key for FindCondSet.
        CondNo = ZaiCodeList(ZaiCopy.SelectedIndex)

        SetData = 0

        ' AtuCount - 2 is the last filled entry (see LoadAtu), so the zero in the unfilled slot is
        ' never listed.
        For tNo = 0 To AtuCount - 2


            CondSet.grdATU.CurrentCell = CondSet.grdATU(CondSet.grdATU.CurrentCell.ColumnIndex, tNo)

            JC = AtuCodeList(tNo)


            JTNo = FindCondSet(CondNo, JC)

            ' Only thicknesses for which FindCondSet finds no row are offered, so the user picks a
            ' material/thickness pair that has no condition set yet.
            If JTNo = -1 Then

                ' The first candidate just starts the list; later ones are inserted in sorted
                ' position.
                If SetData = 0 Then

                    AtuCopy.Items.Add(CStr(AtuNameList(tNo)))
                    SetData = SetData + 1

                Else

                    For Idx = 0 To AtuCopy.Items.Count - 1
                        AtuCopy.SelectedIndex = Idx


                        ' The Single is compared with the item's text as numbers, so the list
                        ' sorts by value and not by text. With items "1.5" and "3", a new 2 passes
                        ' item 0 and is inserted at index 1, giving "1.5", "2", "3".
                        If AtuNameList(tNo) < AtuCopy.Text Then



                            AtuCopy.Items.Insert((Idx), CStr(AtuNameList(tNo)))

                            SetData = SetData + 1

                            Exit For

                        End If

                        ' Reached only when no listed value is larger, so the new value goes at
                        ' the end: a new 4 in the list above is appended after "3".
                        If Idx = AtuCopy.Items.Count - 1 Then

                            AtuCopy.Items.Add(CStr(AtuNameList(tNo)))

                            SetData = SetData + 1

                            Exit For

                        End If
                    Next Idx

                End If
            End If
        Next tNo

        ' Clears the selection left over from the sorting loop so the user must pick a thickness
        ' explicitly.
        AtuCopy.SelectedIndex = -1
        OkBtn.Enabled = False

        ' Focus moves to the thickness list only when it has at least one entry.
        If SetData <> 0 Then AtuCopy.Focus()
        ' ------- A001 -----------------

    End Sub

    ''' <summary>
    ''' Copies the grdCondSet row of the current material/thickness pair in EobjSetProp into a new
    ''' row. The new row gets the material chosen in ZaiCopy, the thickness chosen in AtuCopy, and a
    ''' condition number one above GetMaxcondno. It must run before CopyRecord, which reads
    ''' NewCondNo.
    ''' </summary>
    Private Sub CopyTable()

        Dim Idx As Integer
        Dim AtuCode As Integer

        ' These locals are separate from the class-level tbSpeed buffer that CopyRecord fills.
        Dim tbCondSet(21) As Short
        Dim tbSpeed(20) As Single
        Dim tbMtal(4) As Boolean
        Dim SetRow As Short

        For Idx = 0 To AtuCount - 1
            ' The chosen text is converted back to Single to find its code; if nothing matches,
            ' AtuCode stays 0.
            If AtuNameList(Idx) = CSng(AtuCopy.Text) Then
                AtuCode = AtuCodeList(Idx)
                Exit For
            End If
        Next Idx


        ' ==== A001 ==========================
        NewCondNo = GetMaxcondno() + 1


        Dim CopyRow As Short

        ' The source row is located by the current pair in EobjSetProp, not by the pair the user
        ' chose in this form.
        CopyRow = FindCondSet(EobjSetProp.ZaiNo, EobjSetProp.AtuNo)

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(CondSet.grdCondSet.CurrentCell.ColumnIndex, CopyRow)

        ' Columns 0 to 2 are rebuilt from the user's choice and the new number; columns 3 onward
        ' are taken from the source row.
        tbCondSet(0) = ZaiCodeList(ZaiCopy.SelectedIndex)   ' 材質
        tbCondSet(1) = AtuCode              ' 厚さ
        tbCondSet(2) = NewCondNo  ' 条件番号
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(3, CopyRow)
        tbSpeed(0) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' 切削速度
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(4, CopyRow)
        tbSpeed(1) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' 内外周速度
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(5, CopyRow)
        tbCondSet(3) = Val(CondSet.grdCondSet.CurrentCell.Value)        ' 内外周比率

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(6, CopyRow)
        tbCondSet(4) = Val(CondSet.grdCondSet.CurrentCell.Value)        ' 加速分割数
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(7, CopyRow)
        tbCondSet(5) = Val(CondSet.grdCondSet.CurrentCell.Value)        ' 減速分割数
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(8, CopyRow)
        tbCondSet(6) = Val(CondSet.grdCondSet.CurrentCell.Value)        ' パンチング加速分割数
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(9, CopyRow)
        tbCondSet(7) = Val(CondSet.grdCondSet.CurrentCell.Value)        ' パンチング減速分割数
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(10, CopyRow)
        ' Flag columns are read as numbers and turned into Boolean, so any nonzero value counts as
        ' enabled.
        tbMtal(0) = (Val(CondSet.grdCondSet.CurrentCell.Value) <> 0) ' 母材有効
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(11, CopyRow)
        tbCondSet(8) = Val(CondSet.grdCondSet.CurrentCell.Value)        ' コーナー数
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(12, CopyRow)
        tbCondSet(9) = Val(CondSet.grdCondSet.CurrentCell.Value)        ' 切り粉切断
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(13, CopyRow)
        tbCondSet(10) = Val(CondSet.grdCondSet.CurrentCell.Value)       ' 切り粉加工速度

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(14, CopyRow)
        tbMtal(1) = (Val(CondSet.grdCondSet.CurrentCell.Value) <> 0) ' 切り粉有効
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(15, CopyRow)
        tbSpeed(2) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' コーナー速度
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(16, CopyRow)
        tbSpeed(3) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' 始端部速度
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(17, CopyRow)
        tbSpeed(4) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' パンチング加速度
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(18, CopyRow)
        tbSpeed(5) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' パンチング減速度
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(19, CopyRow)
        tbSpeed(6) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' セクション数
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(20, CopyRow)

        tbSpeed(7) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' 溶接時間
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(21, CopyRow)
        tbCondSet(11) = Val(CondSet.grdCondSet.CurrentCell.Value)       ' 面取り

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(22, CopyRow)
        tbSpeed(8) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' コーナー速度(m/min)
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(23, CopyRow)
        tbSpeed(9) = Val(CondSet.grdCondSet.CurrentCell.Value)          ' コーナー速度(mm)

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(24, CopyRow)
        tbMtal(2) = (Val(CondSet.grdCondSet.CurrentCell.Value) <> 0) ' カット方向有効

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(25, CopyRow)
        tbMtal(3) = (Val(CondSet.grdCondSet.CurrentCell.Value) <> 0) ' グレーティング有効

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(26, CopyRow)
        tbSpeed(10) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' グレーティング速度

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(27, CopyRow)
        tbSpeed(11) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' 切片補正(単位mm)
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(28, CopyRow)
        tbSpeed(12) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' グレーティング速度(m/min)


        'add 2006/11/28***********************************************************
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(29, CopyRow)
        tbSpeed(13) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' スラグ量
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(30, CopyRow)
        tbSpeed(14) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' 細穴効果
        '---------------------------------------------------------------------------

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(31, CopyRow)
        tbSpeed(15) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' 彫り中心ｵﾌｾｯﾄ
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(32, CopyRow)
        tbSpeed(16) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' 彫り繰り返しピッチ
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(33, CopyRow)
        tbSpeed(17) = Val(CondSet.grdCondSet.CurrentCell.Value)         ' 彫り加工速度

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(34, CopyRow)
        tbCondSet(12) = Val(CondSet.grdCondSet.CurrentCell.Value)       ' 原点モード
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(35, CopyRow)
        tbCondSet(13) = Val(CondSet.grdCondSet.CurrentCell.Value)       ' 始点座標モード
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(36, CopyRow)
        tbCondSet(14) = Val(CondSet.grdCondSet.CurrentCell.Value)       ' 終点座標モード
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(37, CopyRow)
        tbCondSet(15) = Val(CondSet.grdCondSet.CurrentCell.Value)         'Ｘ座標
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(38, CopyRow)
        tbCondSet(16) = Val(CondSet.grdCondSet.CurrentCell.Value)         'Ｙ座標
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(39, CopyRow)
        tbSpeed(18) = Val(CondSet.grdCondSet.CurrentCell.Value)         '回転角度

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(40, CopyRow)
        tbSpeed(19) = Val(CondSet.grdCondSet.CurrentCell.Value)         '回転度数

        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(41, CopyRow)
        tbCondSet(17) = Val(CondSet.grdCondSet.CurrentCell.Value)         '回転方向

        'FROM 2013.01.16
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(42, CopyRow)
        ' The values of columns 42 and 43 go to indexes 20 and 21, after the gap left at 18 and
        ' 19.
        tbCondSet(20) = Val(CondSet.grdCondSet.CurrentCell.Value)         'モコ部λ/2補正
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(43, CopyRow)
        tbCondSet(21) = Val(CondSet.grdCondSet.CurrentCell.Value)         'モコ部切上元厚
        'TO   2013.01.16

        SetRow = CondSet.grdCondSet.Rows.Count - 1

        ' The new row is placed before the grid's last row.
        CondSet.grdCondSet.Rows.Insert((SetRow), New Object() {""})


        ' Every value is written back as text. The Boolean flags are written through CStr, so they
        ' become "True" or "False" and not the number that was read.
        CondSet.grdCondSet.Item(0, SetRow).Value = CStr(tbCondSet(0))    ' 材質
        CondSet.grdCondSet.Item(1, SetRow).Value = CStr(tbCondSet(1))    ' 厚さ
        CondSet.grdCondSet.Item(2, SetRow).Value = CStr(tbCondSet(2))    ' 条件番号
        CondSet.grdCondSet.Item(3, SetRow).Value = CStr(tbSpeed(0))   ' 切削速度
        CondSet.grdCondSet.Item(4, SetRow).Value = CStr(tbSpeed(1))   ' 内外周速度
        CondSet.grdCondSet.Item(5, SetRow).Value = CStr(tbCondSet(3))   ' 内外周比率

        CondSet.grdCondSet.Item(6, SetRow).Value = CStr(tbCondSet(4))   ' 加速分割数
        CondSet.grdCondSet.Item(7, SetRow).Value = CStr(tbCondSet(5))   ' 減速分割数
        CondSet.grdCondSet.Item(8, SetRow).Value = CStr(tbCondSet(6))   ' パンチング加速分割数
        CondSet.grdCondSet.Item(9, SetRow).Value = CStr(tbCondSet(7))   ' パンチング減速分割数
        CondSet.grdCondSet.Item(10, SetRow).Value = CStr(tbMtal(0))    ' 母材有効
        CondSet.grdCondSet.Item(11, SetRow).Value = CStr(tbCondSet(8))   ' コーナー数
        CondSet.grdCondSet.Item(12, SetRow).Value = CStr(tbCondSet(9))   ' 切り粉切断
        CondSet.grdCondSet.Item(13, SetRow).Value = CStr(tbCondSet(10))  ' 切り粉加工速度

        CondSet.grdCondSet.Item(14, SetRow).Value = CStr(tbMtal(1))    ' 切り粉有効
        CondSet.grdCondSet.Item(15, SetRow).Value = CStr(tbSpeed(2))   ' コーナー速度
        CondSet.grdCondSet.Item(16, SetRow).Value = CStr(tbSpeed(3))   ' 始端部速度
        CondSet.grdCondSet.Item(17, SetRow).Value = CStr(tbSpeed(4))   ' パンチング加速度
        CondSet.grdCondSet.Item(18, SetRow).Value = CStr(tbSpeed(5))   ' パンチング減速度
        CondSet.grdCondSet.Item(19, SetRow).Value = CStr(tbSpeed(6))   ' セクション数
        CondSet.grdCondSet.Item(20, SetRow).Value = CStr(tbSpeed(7))   ' 溶接時間
        CondSet.grdCondSet.Item(21, SetRow).Value = CStr(tbCondSet(11))  ' 面取り

        CondSet.grdCondSet.Item(22, SetRow).Value = CStr(tbSpeed(8))   ' コーナー速度(m/min)
        CondSet.grdCondSet.Item(23, SetRow).Value = CStr(tbSpeed(9))   ' コーナー速度(mm)
        CondSet.grdCondSet.Item(24, SetRow).Value = CStr(tbMtal(2))    ' カット方向有効
        CondSet.grdCondSet.Item(25, SetRow).Value = CStr(tbMtal(3))    ' グレーティング有効
        CondSet.grdCondSet.Item(26, SetRow).Value = CStr(tbSpeed(10))   ' グレーティング速度
        CondSet.grdCondSet.Item(27, SetRow).Value = CStr(tbSpeed(11))   ' 切片補正(単位mm)
        CondSet.grdCondSet.Item(28, SetRow).Value = CStr(tbSpeed(12))   ' グレーティング速度(m/min)

        CondSet.grdCondSet.Item(29, SetRow).Value = CStr(tbSpeed(13))   ' スラグ量
        CondSet.grdCondSet.Item(30, SetRow).Value = CStr(tbSpeed(14))   ' 細穴効果

        CondSet.grdCondSet.Item(31, SetRow).Value = CStr(tbSpeed(15))   ' 彫り中心ｵﾌｾｯﾄ
        CondSet.grdCondSet.Item(32, SetRow).Value = CStr(tbSpeed(16))   ' 彫り繰り返しピッチ
        CondSet.grdCondSet.Item(33, SetRow).Value = CStr(tbSpeed(17))   ' 彫り加工速度

        CondSet.grdCondSet.Item(34, SetRow).Value = CStr(tbCondSet(12))  ' 原点モード
        CondSet.grdCondSet.Item(35, SetRow).Value = CStr(tbCondSet(13))  ' 始点座標モード
        CondSet.grdCondSet.Item(36, SetRow).Value = CStr(tbCondSet(14))  ' 終点座標モード
        CondSet.grdCondSet.Item(37, SetRow).Value = CStr(tbCondSet(15))  'Ｘ座標
        CondSet.grdCondSet.Item(38, SetRow).Value = CStr(tbCondSet(16))  'Ｙ座標
        CondSet.grdCondSet.Item(39, SetRow).Value = CStr(tbSpeed(18))  '回転角度

        CondSet.grdCondSet.Item(40, SetRow).Value = CStr(tbSpeed(19))  '回転度数

        CondSet.grdCondSet.Item(41, SetRow).Value = CStr(tbCondSet(17))  '回転方向


        ' The current cell ends on the last column of the new row, and the code leaves it there
        ' when it returns.
        CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(CondSet.grdCondSet.Columns.Count - 1, SetRow)


        ' ---- A001 -----------

    End Sub

    ''' <summary>
    ''' Duplicates every grdJoken row of condition EobjSetProp.TempCondNo under NewCondNo, so
    ''' CopyTable must have set NewCondNo first.
    ''' </summary>
    Private Sub CopyRecord()

        Dim i As Integer
        Dim Y As Short


        Dim r As Short
        Dim r1 As Short
        Dim r2 As Short

        ' The scan starts at the row FindJoken returns and assumes that the rows of one condition
        ' number follow each other from there.
        r = FindJoken(EobjSetProp.TempCondNo)

        ' r1 - 2 equals Rows.Count - 1, so the scan can reach the grid's last row index: with 10
        ' rows, i runs up to 9.
        r1 = CondSet.grdJoken.Rows.Count + 1


        Y = 0


        For i = r To r1 - 2

            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(0, i)

            ' Stops at the first row whose condition number differs, which ends the contiguous
            ' block.
            If CShort(CondSet.grdJoken.CurrentCell.Value) <> EobjSetProp.TempCondNo Then Exit For


            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(1, i)


            ' The cell value goes into a Short by implicit conversion, unlike the Val calls used
            ' for the Single columns.
            tbPress(Y) = CondSet.grdJoken.CurrentCell.Value


            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(5, i)
            ' This writes the class-level tbSpeed buffer, not the local array in CopyTable.
            tbSpeed(Y) = Val(CondSet.grdJoken.CurrentCell.Value)   '加工速度

            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(2, i)
            tbCount(Y) = CondSet.grdJoken.CurrentCell.Value

            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(4, i)
            tbCutNo(Y) = CondSet.grdJoken.CurrentCell.Value

            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(3, i)
            tbToolNo(Y) = CondSet.grdJoken.CurrentCell.Value


            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(6, i)
            tbDown(Y) = Val(CondSet.grdJoken.CurrentCell.Value)    'DOWN量

            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(7, i)
            tbCutDir(Y) = CShort(CondSet.grdJoken.CurrentCell.Value)


            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(8, i)
            tbRpm(Y) = Val(CondSet.grdJoken.CurrentCell.Value)    'UPパルス幅

            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(9, i)
            tbZSpped(Y) = CShort(CondSet.grdJoken.CurrentCell.Value)


            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(10, i)
            tbVuncut(Y) = CShort(CondSet.grdJoken.CurrentCell.Value)

            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(11, i)
            tbVOffset(Y) = CShort(CondSet.grdJoken.CurrentCell.Value)

            ' Y counts the rows buffered, so entries 0 to Y - 1 hold the block.
            Y = Y + 1


        Next i


        ' With no matching rows Y is 0 and r2 is -1, so no row is added.
        r2 = Y - 1
        For i = 0 To r2

            ' All rows are buffered before the first AddJyoken call, so the scan is finished
            ' before any row is added. Each copy keeps its source row's values and order, and only
            ' the condition number changes.
            AddJyoken(tbPress(i), tbCount(i), NewCondNo, tbCutNo(i), tbSpeed(i), tbToolNo(i), tbDown(i), tbCutDir(i), tbRpm(i), tbZSpped(i), tbVuncut(i), tbVOffset(i))

        Next i

    End Sub

End Class
