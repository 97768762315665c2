''' <summary>
''' Lets the user move the selected data of the current drawing to a layer chosen from a list. Load
''' closes at once when the layer check fails. OK saves an undo state, moves the data and redraws,
''' or reports the failure and restores that state.
''' </summary>
Public Class LayerMoveDialog
    Private Sub LayerMoveDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Dim Result As Short

        Result = LayerDataEdit.CheckLayerDataExists(Eizumenid)
        If Result <> 0 Then
            Call MessageBox.Show(My.Resources.str0823, My.Resources.str0802, MessageBoxButtons.OK)
            Call Me.Close()
            Exit Sub
        End If


        Dim GetIndex As Integer

        Me.Text = My.Resources.str0824
        Label_description.Text = My.Resources.str0825
        Label_changelayer.Text = My.Resources.str0826


        Me.Button_OK.Text = My.Resources.str0817
        Me.Button_Cancel.Text = My.Resources.str0818

        ' Items are added in layerTableData order, so the combo index picks the same table entry
        ' in Button_OK_Click.
        For GetIndex = 0 To Project1.layerTableData(Eizumenid).Count - 1
            Call ComboBox_LayerName.Items.Add(Project1.layerTableData(Eizumenid)(GetIndex).layerName)
        Next
        ComboBox_LayerName.SelectedIndex = 0
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        On Error GoTo ErrorHandle
        Dim SetLayer As Short

        Dim res As DialogResult
        Dim CheckSelectlayer As Short
        Dim Result As Boolean

        ' The user may still go ahead when this check is true; Cancel closes without changing
        ' anything.
        If MemoryDataEdit.checkLinkCopyGroup Then
            res = MessageBox.Show(My.Resources.str1337, My.Resources.str0802, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            If res = DialogResult.Cancel Then
                Me.Close()
                Exit Sub
            End If
        End If

        RedoLayerFlag = False


        ' Taken before the move so the UndoOnly(2) call after ErrorHandle has a state to return
        ' to.
        UndoSet(2)

        SetLayer = layerTableData(Eizumenid)(ComboBox_LayerName.SelectedIndex).layerID


        Result = LayerDataEdit.moveLayerSelectedData(SetLayer, Eizumenid, SeekCatchdata, SeekCatchGroup)

        ' A False result has no Exit Sub, so it falls into ErrorHandle and is reported and undone
        ' like a runtime error.
        If Result = True Then
            Call Me.Close()
            Call Project1.ReDrawSelect()
            Call Project1.DrawDataSet()
            Exit Sub
        End If

ErrorHandle:

        If MemoryDataEdit.dataMaxCountOverErr Then
            MsgBox(My.Resources.str1080)
        Else
            MsgBox(My.Resources.str1333)
        End If

        UndoOnly(2)


        Call Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        Call Me.Close()
    End Sub
End Class
