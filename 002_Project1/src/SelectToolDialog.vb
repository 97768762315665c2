''' <summary>
''' Lets the user pick a tool from a list that is filled on load from the CFGFileData.Tool settings,
''' and hands the choice back through SelectToolName. When unit selection is on, the caller must set
''' SelectUnitID before the form loads, because Load reads it. OK and double-click both store the
''' selected item's text and close the form. Cancel leaves SelectToolName empty.
''' </summary>
Public Class SelectToolDialog
    Dim ToolNameList() As Short
    Public SelectToolName As String
    Public SelectUnitID As String

    Private Sub OK_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_Button.Click
        ' If nothing is selected, a message is shown and the dialog stays open.
        If Me.Tool_ListBox.SelectedIndex = -1 Then
            MsgBox(My.Resources.str1297)
            Exit Sub
        End If

        SelectToolName = Me.Tool_ListBox.Items.Item(Me.Tool_ListBox.SelectedIndex).ToString
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel does not touch SelectToolName, so it keeps the empty string set on load, and it
        ' flags the cancel through Err.Number.
        Err.Number = 1
        Me.Close()
    End Sub

    Private Sub SelectTool_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim StartID As Integer

        SelectToolName = ""

        Text = My.Resources.str0696
        OK_Button.Text = My.Resources.str0817
        Cancel_Button.Text = My.Resources.str0818

        With Me.Tool_ListBox
            .Items.Clear()
        End With

        If CFGFileData.Tool.ToolNameSelect = True Then
            If CFGFileData.Tool.UnitSelect = True Then
                Dim UnitID As Short
                ' SelectUnitID is converted from text and treated as one-based, so "3" indexes
                ' UnitData(2).
                UnitID = SelectUnitID - 1

                For StartID = 0 To CFGFileData.Tool.NumberOfTool - 1
                    ' Only tools that this unit marks as selectable are listed, in ToolData order.
                    If CFGFileData.Tool.UnitData(UnitID).SelectTool(StartID) Then
                        With Me.Tool_ListBox
                            .Items.Add(GetStrResID(CFGFileData.Tool.ToolData(StartID).Name))
                        End With
                    End If
                Next
            Else
                For StartID = 0 To CFGFileData.Tool.NumberOfTool - 1
                    With Me.Tool_ListBox
                        .Items.Add(GetStrResID(CFGFileData.Tool.ToolData(StartID).Name))
                    End With
                Next
            End If
        End If

        ' Number entries are appended after any name entries, so both kinds can appear; for
        ' example, MaxToolNo 3 adds "1", "2" and "3".
        If CFGFileData.Tool.ToolNumberSelect Then
            For StartID = 1 To CFGFileData.Tool.MaxToolNo
                With Me.Tool_ListBox
                    .Items.Add(StartID.ToString())
                End With
            Next
        End If

    End Sub

    Private Sub Tool_ListBox_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tool_ListBox.DoubleClick
        ' A double-click on empty space selects nothing and is ignored.
        If Me.Tool_ListBox.SelectedIndex = -1 Then
            Exit Sub
        End If

        SelectToolName = Me.Tool_ListBox.Items.Item(Me.Tool_ListBox.SelectedIndex).ToString
        Me.Close()
    End Sub
End Class
