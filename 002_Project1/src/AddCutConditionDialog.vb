''' <summary>
''' Collects a name for a new cut condition and, optionally, a full set of cutting parameters
''' entered in the MakeCondition dialog. OK and the make-condition button run the same name checks:
''' the text must be non-empty, CheckNameText with a limit of 100 must not return 1, 2 or 3, and
''' CondSet.CheckCutConditionNameErr must return True. The caller reads the public fields once the
''' form closes. An empty setCutConditionName means no name was accepted, and MakeCondFlag tells
''' whether the setMakeCond values were filled in.
''' </summary>
Public Class AddCutConditionDialog

    ''' <summary>
    ''' Holds the accepted name. It stays empty until every check passes, and Cancel or a declined
    ''' MakeCondition empties it again.
    ''' </summary>
    Public setCutConditionName As String
    Public MakeCondFlag As Boolean
    Public SetFlag As Boolean
    '条件作成情報
    Public setMakeCondStationID As Short
    Public setMakeCondToolID As Short
    Public setMakeCondBladeID As Short
    Public setMakeCondCutDirID As Short
    Public setMakeCondWorkParam As Single
    Public setMakeCondSpeedParam As Single
    Public setMakeCondPressParam As Single
    Public setMakeCondZSpeedParam As Single
    Public setMakeCondRpmParam As Single
    Public setMakeCondRepeatCutParam As Single
    Public setMakeCondVUncutParam As Single
    Public setMakeCondVOffsetParam As Single
    Public setMakeCondMarkoffParam As Single
    Public setMakeCondZposParam As Single
    Public setMakeCond1timeZposParam As Single
    Public setMakeCondtimeCalcFlagParam As Boolean

    Private Sub SelectTool_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' 編集データ初期化
        setCutConditionName = ""

        AddCutConditionName_TextBox.Text = ""
        ' Load resets only the name and MakeCondFlag. The setMakeCond values can still hold data
        ' from an earlier use of this form, so they mean something only when MakeCondFlag is True.
        MakeCondFlag = False

        Text = My.Resources.str0680
        AddCutCondition_Label.Text = My.Resources.str0679
        OK_Button.Text = My.Resources.str0817
        Cancel_Button.Text = My.Resources.str0818
        MakeCond_Button.Text = My.Resources.str1363

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim Ret As Short
        Dim ErrorFlag As Boolean

        If String.IsNullOrEmpty(AddCutConditionName_TextBox.Text) Then
            MsgBox(My.Resources.str1300)    '”名前が未入力です”
            Exit Sub
        End If

        '名前入力文字チェック
        Ret = CheckNameText(AddCutConditionName_TextBox.Text, 100)

        ' Each of these three return codes shows its message and stops. Any other return value
        ' counts as acceptable and goes on to the CondSet check.
        If Ret = 1 Then
            MsgBox(My.Resources.str1298)     '”名前が長すぎます”
            Exit Sub
        ElseIf Ret = 2 Then
            MsgBox(My.Resources.str1304)     '”指定不可の文字列が入力されています”
            Exit Sub
        ElseIf Ret = 3 Then
            MsgBox(My.Resources.str1318)     '”指定不可のデータです”
            Exit Sub
        End If

        ErrorFlag = CondSet.CheckCutConditionNameErr(AddCutConditionName_TextBox.Text)

        ' On False the form stays open and setCutConditionName stays empty, so the user can edit
        ' the name and press OK again.
        If ErrorFlag = True Then
            '名前の設定
            setCutConditionName = AddCutConditionName_TextBox.Text
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' An empty name is how the caller tells that the dialog was cancelled.
        setCutConditionName = ""
        Me.Close()
    End Sub

    Private Sub MakeCond_Button_Click(sender As Object, e As EventArgs) Handles MakeCond_Button.Click
        Dim Ret As Short
        Dim ErrorFlag As Boolean

        If String.IsNullOrEmpty(AddCutConditionName_TextBox.Text) Then
            MsgBox(My.Resources.str1300)    '”名前が未入力です”
            Exit Sub
        End If

        '名前入力文字チェック
        Ret = CheckNameText(AddCutConditionName_TextBox.Text, 100)

        If Ret = 1 Then
            MsgBox(My.Resources.str1298)     '”名前が長すぎます”
            Exit Sub
        ElseIf Ret = 2 Then
            MsgBox(My.Resources.str1304)     '”指定不可の文字列が入力されています”
            Exit Sub
        ElseIf Ret = 3 Then
            MsgBox(My.Resources.str1318)     '”指定不可のデータです”
            Exit Sub
        End If

        ErrorFlag = CondSet.CheckCutConditionNameErr(AddCutConditionName_TextBox.Text)

        ' The name is stored before MakeCondition opens. It is cleared again below if the
        ' parameters are not accepted.
        If ErrorFlag = True Then
            '名前の設定
            setCutConditionName = AddCutConditionName_TextBox.Text
        Else
            Exit Sub
        End If


        ' Runs modally, so the code below runs only after MakeCondition has closed.
        MakeCondition.ShowDialog()

        ' When parameters were accepted, every value is copied into this form's fields before
        ' MakeCondition is disposed. This form then closes, leaving both the name and MakeCondFlag
        ' = True for the caller.
        If MakeCondition.SetFlag = True Then
            MakeCondFlag = True
            setMakeCondStationID = MakeCondition.MakeCondStationID
            setMakeCondToolID = MakeCondition.MakeCondToolID
            setMakeCondBladeID = MakeCondition.MakeCondBladeID
            setMakeCondCutDirID = MakeCondition.MakeCondCutDirID
            setMakeCondWorkParam = MakeCondition.MakeCondWorkParam
            setMakeCondSpeedParam = MakeCondition.MakeCondSpeedParam
            setMakeCondPressParam = MakeCondition.MakeCondPressParam
            setMakeCondZSpeedParam = MakeCondition.MakeCondZSpeedParam
            setMakeCondRpmParam = MakeCondition.MakeCondRpmParam
            setMakeCondRepeatCutParam = MakeCondition.MakeCondRepeatCutParam
            setMakeCondMarkoffParam = MakeCondition.MakeCondMarkoffParam
            setMakeCondZposParam = MakeCondition.MakeCondZposParam
            setMakeCond1timeZposParam = MakeCondition.MakeCond1timeZposParam
            setMakeCondtimeCalcFlagParam = MakeCondition.MakeCondtimeCalcFlagParam
            setMakeCondVUncutParam = MakeCondition.MakeCondVUncutParam
            setMakeCondVOffsetParam = MakeCondition.MakeCondVOffsetParam
            MakeCondition.Dispose()
            Me.Close()
        Else
            ' When parameters were declined, the name and flag are reset and this form stays open.
            ' The user can still press OK to add the name without parameters.
            MakeCondFlag = False
            setCutConditionName = ""
            MakeCondition.Dispose()
        End If

    End Sub
End Class
