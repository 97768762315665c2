' Keeps a layer grid on the condition-setting form in step with the layer list nowLayerTableData,
' and checks the flute pressure, Z position and speed entries against the selected tool's limits.
' Cond_updateLayerDataGrid rebuilds every row from the list. The per-row helpers refresh one cell
' after a single entry changes, and the click handler flips a layer's output flag, writes the
' entry back and calls the icon helper. A layer named "CAMLINK2_comment" whose condition cell
' shows the str1465 resource text is a special row. Its condition cell is made read-only, and its
' output icon is tied to INIFileData.Other.CommentOutput rather than only to the layer's own flag.
Imports netDxf

Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

#Region "filed"
    ''' <summary>
    ''' Groups one M_main.StrToolParam per condition setting, such as thickness, arc speed,
    ''' minimum-diameter values, milling joint values, V-cut values and flute angle, so they can be
    ''' handled as one value.
    ''' </summary>
    Private Structure strCondSetParam
        Dim WorkThickness As M_main.StrToolParam
        Dim StartPenPressCorrect As M_main.StrToolParam
        Dim ArcCutSpeed As M_main.StrToolParam
        Dim MinDiameter As M_main.StrToolParam
        Dim MinArcRadius As M_main.StrToolParam
        Dim MinDiameterToolNum As M_main.StrToolParam
        Dim MinDiameterPress As M_main.StrToolParam
        Dim MinDiameterSpeed As M_main.StrToolParam
        Dim CircleCutCountDiameter As M_main.StrToolParam
        Dim CircleCutCountPlusCutTimes As M_main.StrToolParam
        Dim MillingJointNum As M_main.StrToolParam      'Milling
        Dim MillingJointLong As M_main.StrToolParam     'Milling
        Dim MillingJointHeight As M_main.StrToolParam   'Milling
        Dim MillingFinishOffset As M_main.StrToolParam   'Milling
        Dim MillingHatchSpace As M_main.StrToolParam
        Dim VCutFoldW As M_main.StrToolParam
        Dim VCutZUncutSingle As M_main.StrToolParam
        Dim VCutZUncutDouble As M_main.StrToolParam
        Dim VCutFoldWSingle As M_main.StrToolParam
        Dim VCutTheta As M_main.StrToolParam
        Dim FluteDeg As M_main.StrToolParam
    End Structure

#End Region


#Region " コントロール "

    ''' <summary>
    ''' Rebuilds the whole grid, one row per nowLayerTableData entry in list order. Each cell is
    ''' reached by moving CurrentCell to it and then writing the value, so the selection ends on the
    ''' color cell of the last row.
    ''' </summary>
    Private Sub Cond_updateLayerDataGrid()
        Dim index As Integer
        Dim layerColor As Integer
        Dim layerName As String
        Dim conditionID As Short
        Dim outputEnable As Boolean
        Dim showIcon As Boolean

        Dim showIconImage As Bitmap = My.Resources.LayerDialog_ShowIcon
        Dim outputIconImage As Bitmap = My.Resources.LayerDialog_OutputIcon
        Dim iconOFFImage As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim LayerTable As LayerTable


        Cond_LayerDataGrid.Rows.Clear()     '条件で色が使われている場合、画像が残るため
        ' Setting RowCount creates empty rows that are filled in below. An empty layer list leaves
        ' the grid with no rows, and the loop does not run.
        Cond_LayerDataGrid.RowCount = nowLayerTableData.Count

        For index = 0 To nowLayerTableData.Count - 1
            LayerTable = nowLayerTableData(index)

            layerColor = LayerTable.layerColor
            layerName = LayerTable.layerName
            conditionID = LayerTable.conditionID
            outputEnable = LayerTable.output
            showIcon = LayerTable.show

            Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_LayerNameColumn.Index, index)
            Cond_LayerDataGrid.CurrentCell.Value = layerName

            Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_OutputConditionColumn.Index, index)
            ' A condition ID of 0 means no condition, so the cell is left blank instead of looking
            ' up a name.
            If conditionID <> 0 Then
                Cond_LayerDataGrid.CurrentCell.Value = getCutConditionNameFromID(conditionID)
            Else
                Cond_LayerDataGrid.CurrentCell.Value = ""
            End If
            ' The test reads back the text just written. The comment row is locked only when its
            ' condition name resolves to the str1465 text, and every other row is unlocked again.
            If layerName = "CAMLINK2_comment" And Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, index).Value = My.Resources.str1465 Then
                Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, index).ReadOnly = True
            Else
                Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, index).ReadOnly = False
            End If
            Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_OutputOrderColumn.Index, index)
            ' The order column shows the 1-based position in the list. For example, the third
            ' entry (index 2) shows 3.
            Cond_LayerDataGrid.CurrentCell.Value = index + 1

            Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_ShowIconColumn.Index, index)
            If showIcon Then
                Cond_LayerDataGrid.CurrentCell.Value = showIconImage
            Else
                Cond_LayerDataGrid.CurrentCell.Value = iconOFFImage
            End If

            Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_OutputIconColumn.Index, index)

            ' For the comment row the output icon follows the stored CommentOutput setting. Every
            ' other row uses the layer's own output flag.
            If layerName = "CAMLINK2_comment" And Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, index).Value = My.Resources.str1465 Then
                If INIFileData.Other.CommentOutput Then
                    Cond_LayerDataGrid.CurrentCell.Value = outputIconImage
                Else
                    Cond_LayerDataGrid.CurrentCell.Value = iconOFFImage
                End If
            Else

                If outputEnable Then
                    Cond_LayerDataGrid.CurrentCell.Value = outputIconImage
                Else
                    Cond_LayerDataGrid.CurrentCell.Value = iconOFFImage
                End If
            End If

            Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_ColorColumn.Index, index)
            ' Layer colors are stored as OLE color integers. The selection color is set to the
            ' same value so the swatch does not change when the cell is selected.
            Cond_LayerDataGrid.CurrentCell.Style.BackColor = System.Drawing.ColorTranslator.FromOle(layerColor)
            Cond_LayerDataGrid.CurrentCell.Style.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(layerColor)
        Next index

    End Sub


    ''' <summary>
    ''' Maps a position in the condition combo list to a condition ID. Index 0 gives -1 and index 1
    ''' gives -2, so those two fixed entries are never looked up by name. For example, index 3 takes
    ''' the fourth item's text and resolves it through getCutConditionIDFromName.
    ''' </summary>
    Private Function Cond_getCutConditionIDFromComboIndex(ByVal comboIndex As Integer) As Short
        Dim returnConditionID As Short = 0
        Dim selectItem As String = ""
        Select Case comboIndex
            Case 0
                returnConditionID = -1
            Case 1
                returnConditionID = -2

            ' No selection (-1) falls through and returns the initial 0, which the grid code
            ' treats as "no condition".
            Case -1
            Case Else
                selectItem = Cond_OutputConditionColumn.Items(comboIndex)
                returnConditionID = getCutConditionIDFromName(selectItem)
        End Select

        Return (returnConditionID)
    End Function
    ''' <summary>
    ''' Refreshes one row's output icon from its layer entry and returns False when the row is past
    ''' the end of the list. For the comment row it also copies the layer's output flag into
    ''' INIFileData.Other.CommentOutput, so a later full rebuild shows the same icon.
    ''' </summary>
    Private Function Cond_updateOutputIconCell(ByVal rowIndex As Integer) As Boolean

        Dim Result As Boolean = False
        If rowIndex > nowLayerTableData.Count - 1 Then
            Return False
        End If

        Dim outputIconImage As Bitmap = My.Resources.LayerDialog_OutputIcon
        Dim iconOFFImage As Bitmap = My.Resources.LayerDialog_IconOFF

        Dim LayerTable As LayerTable = nowLayerTableData.Item(rowIndex)

        If LayerTable.output Then
            Cond_LayerDataGrid.Item(Cond_OutputIconColumn.Index, rowIndex).Value = outputIconImage
        Else
            Cond_LayerDataGrid.Item(Cond_OutputIconColumn.Index, rowIndex).Value = iconOFFImage
        End If
        ' This sync runs after the icon is set from the layer flag. As a result the comment row's
        ' icon and the stored setting agree once this method returns.
        If LayerTable.layerName = "CAMLINK2_comment" And Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, rowIndex).Value = My.Resources.str1465 Then
            If LayerTable.output Then
                INIFileData.Other.CommentOutput = True
            Else
                INIFileData.Other.CommentOutput = False
            End If
        End If
        Result = True

        Return Result
    End Function
    ''' <summary>
    ''' Refreshes one row's condition name and read-only state, using the same rules as the full
    ''' rebuild, and returns False when the row is past the end of the list.
    ''' </summary>
    Private Function Cond_updateOutputConditionCell(ByVal rowIndex As Integer) As Boolean
        If rowIndex > nowLayerTableData.Count - 1 Then
            Return False
        End If

        Dim LayerTable As LayerTable = nowLayerTableData.Item(rowIndex)

        If LayerTable.conditionID <> 0 Then
            Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, rowIndex).Value = getCutConditionNameFromID(LayerTable.conditionID)
        Else
            Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, rowIndex).Value = ""
        End If


        ' The lock depends on the value written just above, so the row is unlocked again once its
        ' condition no longer resolves to the str1465 text.
        If LayerTable.layerName = "CAMLINK2_comment" And Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, rowIndex).Value = My.Resources.str1465 Then
            Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, rowIndex).ReadOnly = True
        Else
            Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, rowIndex).ReadOnly = False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Handles a click in the output icon column by toggling that layer's output flag. The row
    ''' index is used directly as a list index, so grid rows must stay in list order.
    ''' </summary>
    Private Sub Cond_OutputIconColumn_CellContentClick(ByVal clickRowIndex As Short, ByVal clickColumIndex As Short)

        Dim LayerTable As LayerTable = nowLayerTableData.Item(clickRowIndex)
        ' Rows whose condition ID is -1, the value that combo index 0 maps to, cannot have their
        ' output toggled.
        If LayerTable.conditionID = -1 Then
            Exit Sub
        End If

        If LayerTable.output Then
            LayerTable.output = False
        Else
            LayerTable.output = True
        End If

        ' The changed entry is stored back into the list so that the icon refresh below reads the
        ' new flag.
        nowLayerTableData.Item(clickRowIndex) = LayerTable


        Cond_updateOutputIconCell(clickRowIndex)

    End Sub
    ''' <summary>
    ''' Looks for a comment row that shows the str1465 condition. When one is found it records the
    ''' current CommentOutput setting in BeforeCommentOutput and returns 1.
    ''' </summary>
    Private Function commentExist() As Short
        Dim rowIndex As Integer
        Dim LayerTable As LayerTable

        For rowIndex = 0 To nowLayerTableData.Count - 1
            LayerTable = nowLayerTableData.Item(rowIndex)
            If LayerTable.layerName = "CAMLINK2_comment" And Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, rowIndex).Value = My.Resources.str1465 Then
                BeforeCommentOutput = INIFileData.Other.CommentOutput
                Return 1
            End If
        Next

        ' 2 means no such row exists, and BeforeCommentOutput is left unchanged.
        Return 2

    End Function
#End Region

    ''' <summary>
    ''' Checks the flute pressure, Z position and speed text boxes against the tool's allowed range.
    ''' Each value that is empty or outside its range is replaced with the tool's default. That
    ''' default is also written into the grdCondSet row for the current condition number.
    ''' </summary>
    Private Sub FluteParamDefaultSet()
        Dim FoundIndex As Short
        Dim ParamError As Boolean
        Dim CondSetID As Short

        Dim bChange As Boolean = False
        Dim temp As Single

        ' The row in grdCondSet that receives any corrected default is found from the current
        ' condition number lCondNo.
        CondSetID = PlotModule.FindCondSetID(lCondNo)

        If CFGFileData.Tool.ToolNameSelect = False Then
            ' Without named tool selection the limits come from the base tool parameters, and they
            ' are used only when the combo text is numeric. Otherwise no value is checked or
            ' corrected.
            If IsNumeric(BaseTool_Combo.Text) Then
                With CFGFileData.Tool.BaseToolParam
                    '押圧パラメータ  ********************************
                    If .PressSet = True Then
                        ParamError = False
                        ' Val reads only the leading numeric part of the text. For example, with
                        ' MinParam 10 and MaxParam 100, "150" is replaced by the default while
                        ' "50" is kept, and each bound itself passes.
                        If FlutePress_Text.Text Is Nothing Or FlutePress_Text.Text = "" Then
                            ParamError = True
                        ElseIf Val(FlutePress_Text.Text) > .PressParam.MaxParam Then
                            ParamError = True
                        ElseIf Val(FlutePress_Text.Text) < .PressParam.MinParam Then
                            ParamError = True
                        End If
                        If ParamError = True Then
                            FlutePress_Text.Text = .PressParam.DefaultParam.ToString
                            grdCondSet.Item(grdCondSet_FlutePressure_Column.Index, CondSetID).Value = FlutePress_Text.Text
                        End If
                    End If
                    '        (end)押圧パラメータ  ********************************

                    'Ｚ方向位置パラメータ  ********************************
                    If .ZPosSet = True Then
                        ParamError = False
                        If FluteZPos_Text.Text Is Nothing Or FluteZPos_Text.Text = "" Then
                            ParamError = True
                        ElseIf Val(FluteZPos_Text.Text) > .ZPosParam.MaxParam Then
                            ParamError = True
                        ElseIf Val(FluteZPos_Text.Text) < .ZPosParam.MinParam Then
                            ParamError = True
                        End If
                        If ParamError = True Then
                            FluteZPos_Text.Text = .ZPosParam.DefaultParam.ToString
                            grdCondSet.Item(grdCondSet_FluteZpos_Column.Index, CondSetID).Value = FluteZPos_Text.Text
                        End If
                    End If
                    '        (end)Ｚ方向位置パラメータ  ********************************

                    '速度パラメータ  ********************************
                    If .SpeedSet = True Then
                        ParamError = False
                        If FluteSpeed_Text.Text Is Nothing Or FluteSpeed_Text.Text = "" Then
                            ParamError = True
                        ElseIf Val(FluteSpeed_Text.Text) > ChangeSpeedUnit_mmToPlotterUnit(.SpeedParam.MaxParam) Then
                            ParamError = True
                        ElseIf Val(FluteSpeed_Text.Text) < ChangeSpeedUnit_mmToPlotterUnit(.SpeedParam.MinParam) Then
                            ParamError = True
                        End If
                        If ParamError = True Then
                            FluteSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(.SpeedParam.DefaultParam).ToString
                            ' The grid stores speed in mm units, so the corrected plotter-unit
                            ' text is converted back before it is written.
                            temp = CType(Me.FluteSpeed_Text.Text, Single)
                            grdCondSet.Item(grdCondSet_FluteSpeed_Column.Index, CondSetID).Value = ChangeSpeedUnit_PlotterUnitTomm(temp)
                        End If
                    End If
                    '        (end)速度パラメータ  ********************************
                End With
            End If
            '基本ツールパラメータが無効
        Else
            ' With named tool selection the limits come from the ToolData entry whose name matches
            ' the combo text.
            FoundIndex = PlotModule.getToolDataIndexFromName(BaseTool_Combo.Text)

            '押圧パラメータ  ********************************
            If CFGFileData.Tool.ToolData(PlotModule.getToolDataIndexFromName(BaseTool_Combo.Text)).PressSet = True Then
                ParamError = False
                If FlutePress_Text.Text Is Nothing Or FlutePress_Text.Text = "" Then
                    ParamError = True
                ElseIf Val(FlutePress_Text.Text) > CFGFileData.Tool.ToolData(FoundIndex).PressParam.MaxParam Then
                    ParamError = True
                ElseIf Val(FlutePress_Text.Text) < CFGFileData.Tool.ToolData(FoundIndex).PressParam.MinParam Then
                    ParamError = True
                End If
                If ParamError = True Then
                    FlutePress_Text.Text = CFGFileData.Tool.ToolData(FoundIndex).PressParam.DefaultParam.ToString
                    grdCondSet.Item(grdCondSet_FlutePressure_Column.Index, CondSetID).Value = FlutePress_Text.Text
                End If
            End If
            '        (end)押圧パラメータ  ********************************

            'Ｚ方向位置パラメータ  ********************************
            If CFGFileData.Tool.ToolData(FoundIndex).ZPosSet = True Then
                ParamError = False
                If FluteZPos_Text.Text Is Nothing Or FluteZPos_Text.Text = "" Then
                    ParamError = True
                ElseIf Val(FluteZPos_Text.Text) > CFGFileData.Tool.ToolData(FoundIndex).ZPosParam.MaxParam Then
                    ParamError = True
                ElseIf Val(FluteZPos_Text.Text) < CFGFileData.Tool.ToolData(FoundIndex).ZPosParam.MinParam Then
                    ParamError = True
                End If
                If ParamError = True Then
                    FluteZPos_Text.Text = CFGFileData.Tool.ToolData(FoundIndex).ZPosParam.DefaultParam.ToString
                    grdCondSet.Item(grdCondSet_FluteZpos_Column.Index, CondSetID).Value = FluteZPos_Text.Text
                End If
            End If
            '        (end)Ｚ方向位置パラメータ  ********************************

            '速度パラメータ  ********************************
            If CFGFileData.Tool.ToolData(FoundIndex).SpeedSet = True Then
                ParamError = False
                If FluteSpeed_Text.Text Is Nothing Or FluteSpeed_Text.Text = "" Then
                    ParamError = True
                ElseIf Val(FluteSpeed_Text.Text) > ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(FoundIndex).SpeedParam.MaxParam) Then
                    ParamError = True
                ElseIf Val(FluteSpeed_Text.Text) < ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(FoundIndex).SpeedParam.MinParam) Then
                    ParamError = True
                End If
                If ParamError = True Then
                    ' As in the base-tool branch, the default speed is shown in plotter units and
                    ' stored in the grid in mm units.
                    FluteSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(FoundIndex).SpeedParam.DefaultParam).ToString
                    temp = CType(Me.FluteSpeed_Text.Text, Single)
                    grdCondSet.Item(grdCondSet_FluteSpeed_Column.Index, CondSetID).Value = ChangeSpeedUnit_PlotterUnitTomm(temp)
                End If
            End If
            '        (end)速度パラメータ  ********************************
        End If

    End Sub

End Class
