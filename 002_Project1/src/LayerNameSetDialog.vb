''' <summary>
''' Prompts for a layer name, both when creating a layer and when renaming one. Callers pick the
''' mode and preload the name through the public setters before showing the form, then read the
''' outcome with getSetLayerName after it closes. OK stores the text only after it passes
''' validation, and Cancel marks the result as cancelled.
''' </summary>
Public Class LayerNameSetDialog

    Private Const MODEID_NEWLAYER As Short = 1
    Private Const MODEID_CHANGENAME As Short = 2
    Private mode As Short = MODEID_NEWLAYER
    Private setLayerName As String = ""

    Private cancelEnd As Boolean = False


    Private Sub LayerNameSetDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If mode = MODEID_NEWLAYER Then
            Me.Text = My.Resources.str0812
        ElseIf mode = MODEID_CHANGENAME Then
            Me.Text = My.Resources.str0814
        End If

        Label_ChangeName.Text = My.Resources.str0808

        Button_OK.Text = My.Resources.str0817
        Button_Cancel.Text = My.Resources.str0818

        TextBox_LayerName.Text = setLayerName


        ' Reset on every load so a reused instance does not keep an earlier cancel.
        cancelEnd = False
        Me.ActiveControl = TextBox_LayerName

    End Sub


    Public Sub modeSet_NewLayer()
        mode = MODEID_NEWLAYER
    End Sub
    Public Sub modeSet_ChangeName()
        mode = MODEID_CHANGENAME
    End Sub

    Public Function getSetLayerName(ByRef getText As String) As Boolean
        Dim Result As Boolean = False

        ' Only Cancel sets cancelEnd, so closing the form another way returns the preset name as a
        ' success.
        If cancelEnd = True Then
            Return Result
        End If

        getText = setLayerName
        Result = True
        Return Result

    End Function
    Public Sub setSetLayerName(ByVal setText As String)
        setLayerName = setText
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Dim CheckNameResult As Short

        If TextBox_LayerName.Text = "" Then
            MsgBox(My.Resources.str0821)
            Exit Sub
        End If

        CheckNameResult = CheckNameText(TextBox_LayerName.Text, 100)

        ' Codes 1 to 3 each reject the name with their own message, and any other code accepts it.
        If CheckNameResult = 1 Then
            MsgBox(My.Resources.str1298)
            Exit Sub
        ElseIf CheckNameResult = 2 Then
            MsgBox(My.Resources.str1304)
            Exit Sub
        ElseIf CheckNameResult = 3 Then
            MsgBox(My.Resources.str1318)
            Exit Sub
        End If

        setLayerName = TextBox_LayerName.Text


        Call Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click

        cancelEnd = True
        Call Me.Close()

    End Sub


End Class
