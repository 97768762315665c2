Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module PlotModule

    ''' <summary>
    ''' Writes the grid's rows to the condition-name file, one comma-separated line per row after a
    ''' title line; each line ends with a trailing comma, so cells A and 5 give "A,5,".
    ''' </summary>
    Sub grdCutConditionNameSave()

        On Error GoTo ErrorHandler

        '加工条件名ファイルに保存
        FileOpen(1, CutConditionNameFileName, OpenMode.Output)
        PrintLine(1, CutConditionNameFileTitle)

        ' Open and header failures go to ErrorHandler; later errors close the file first.
        ' Both reach the caller.
        On Error GoTo WriteErrorHandler

        Dim i, Max As Short
        Dim j As Short
        Dim str As String

        '加工条件名数取得
        Max = CondSet.grdCutConditionName.Rows.Count

        For i = 0 To Max - 1 Step 1
            str = ""
            For j = 0 To CondSet.grdCutConditionName.Columns.Count - 1 Step 1
                CondSet.grdCutConditionName.CurrentCell = CondSet.grdCutConditionName(j, i)
                '値の取得
                If CondSet.grdCutConditionName.CurrentCell.Value Is Nothing Then
                    ' Empty cells are written back into the grid as 0, so saving changes the grid;
                    ' moving CurrentCell on every cell also leaves the last cell selected.
                    CondSet.grdCutConditionName.CurrentCell.Value = 0
                End If
                str = str & CondSet.grdCutConditionName.CurrentCell.Value & ","
            Next j
            'データの保存
            PrintLine(1, str)
        Next i

        '加工条件名データのファイルクローズ
        FileClose(1)
        Exit Sub

WriteErrorHandler:
        FileClose(1)
ErrorHandler:
        Err.Raise(Err.Number, Err.Source, Err.Description)
    End Sub
    ''' <summary>
    ''' Uses the first tool whose SPID equals toolSPNo and returns True only if its resolved name
    ''' equals toolName; later tools with the same SPID are never checked.
    ''' </summary>
    Private Function ToolNameCheck(ByVal toolName As String, ByVal toolSPNo As Short) As Boolean
        Dim j As Short

        ToolNameCheck = False
        For j = 0 To CFGFileData.Tool.NumberOfTool - 1 Step 1
            If CFGFileData.Tool.ToolData(j).SPID = toolSPNo Then
                If GetStrResID((CFGFileData.Tool.ToolData(j).Name)) = toolName Then
                    ToolNameCheck = True
                End If
                Exit For
            End If
        Next j

    End Function

End Module
