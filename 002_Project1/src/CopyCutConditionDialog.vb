''' <summary>
''' Collects a source cut condition to copy and a new condition name, returning them through public
''' fields the caller reads after the dialog closes. The caller sets firstSetConditionIndex before
''' showing it. On load, the combo box is filled from the non-blank names in CondSet's grid. OK
''' validates the entered name before storing the results, and an empty setCutConditionName means
''' nothing is to be added.
''' </summary>
Public Class CopyCutConditionDialog

    'Copy元から追加された条件名
    Public setCutConditionName As String

    'コピー条件選択用コンボボックスの初期選択位置
    Public firstSetConditionIndex As Short

    'コピー条件選択用コンボボックスで選択されていたcopyCondition
    Public copyConditionName As String

    '初期設定
    Private Sub CopyCutCondition_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Results are reset on every load, so a reused instance does not return the previous
        ' answer.
        setCutConditionName = ""
        copyConditionName = ""

        Me.Text = My.Resources.str0681
        CopyCutCondition_Label.Text = My.Resources.str0682
        AddCutCondition_Label.Text = My.Resources.str0679

        OK_Button.Text = My.Resources.str0817
        Cancel_Button.Text = My.Resources.str0818

        ' Without the grid, the dialog closes at once with empty results.
        If CondSet.grdCutConditionName Is Nothing Then
            Me.Close()
            Exit Sub
        End If

        'カット条件名を選択するコンボボックス
        CopyCutCondition_ComboBox.Items.Clear()
        Dim i As Integer
        For i = 0 To CondSet.grdCutConditionName.Rows.Count - 1
            ' Blank names are skipped, so combo indices can differ from grid row indices.
            If CondSet.grdCutConditionName.Item(CondSet.grdCutConditionName_CutConditionName_Column.Index, i).Value <> "" Then
                CopyCutCondition_ComboBox.Items.Add(CondSet.grdCutConditionName.Item(CondSet.grdCutConditionName_CutConditionName_Column.Index, i).Value)
            End If
        Next
        ' The index must fit the filtered item count, or -1; otherwise SelectedIndex throws.
        CopyCutCondition_ComboBox.SelectedIndex = firstSetConditionIndex

    End Sub

    'OKボタンが押された場合
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        'カット条件名が入力されていない場合
        If String.IsNullOrEmpty(AddCutConditionName_TextBox.Text) = True Then
            MsgBox(My.Resources.str1300)
            Exit Sub
        End If

        '入力された条件名に入力制限がかかる文字が含まれていた場合、エラー表示
        Dim returnError As Short
        ' Codes 1 to 3 each show their own message and keep the dialog open; any other value
        ' passes.
        returnError = CheckNameText(AddCutConditionName_TextBox.Text, 100)
        If returnError = 1 Then
            MsgBox(My.Resources.str1298)
            Exit Sub
        ElseIf returnError = 2 Then
            MsgBox(My.Resources.str1304)
            Exit Sub
        ElseIf returnError = 3 Then
            MsgBox(My.Resources.str1318)
            Exit Sub
        End If

        'カット条件名が既にある場合、条件名が同じになってしまうのでエラー
        Dim nameError As Boolean = CondSet.CheckCutConditionNameErr(AddCutConditionName_TextBox.Text)
        ' False keeps the dialog open without storing anything.
        If nameError = False Then
            Exit Sub
        End If

        setCutConditionName = AddCutConditionName_TextBox.Text
        copyConditionName = CopyCutCondition_ComboBox.Text

        Me.Close()

    End Sub

    'Cancelボタンが押された場合
    'setCutConditionNameを空にして追加条件名がないことを表す
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' copyConditionName is left as is; callers should test setCutConditionName alone.
        setCutConditionName = ""
        Me.Close()
    End Sub

End Class
