' Validates the comment speed typed on the Setup form, keeps the toolbar icon size and padding in
' step with a setting, copies plotter tool and length-limit settings into PlotModule, and applies
' the comment output flag to the current drawing's comment layer. Settings are read from and
' written to M_main.INIFileData and M_main.CFGFileData. Speeds are stored in millimetres but shown
' and checked in plotter units, so every value passes through CondSet's converters going in and
' out. Layer data lives in debug_m.layerTableData, indexed by the current drawing id
' debug_m.Eizumenid.
Option Strict Off
Option Explicit On

Partial Friend Class Setup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the speed box loses focus. It checks the typed text against the active tool's
    ''' speed range, trims it to the allowed precision, clamps it into range, and only then stores
    ''' it back into the INI data.
    ''' </summary>
    Private Sub TextBox_CommentSpeed_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_CommentSpeed.Leave
        Dim Input_Str As String
        Dim CommentSpeed As String
        Dim MaxSpeed, MinSpeed, DefSpeed As Single
        Dim DecimalPoint As Short
        ' Tnum never changes, so when tool names are selectable the limits always come from
        ' ToolData(0).
        Dim Tnum As Short = 0
        ' The stored speed is converted to plotter units so that it can be compared with the
        ' limits and shown in the box in the same unit.
        Input_Str = CStr(CondSet.ChangeSpeedUnit_mmToPlotterUnit(M_main.INIFileData.Other.CommentSpeed))

        If M_main.CFGFileData.Tool.ToolNameSelect = False Then
            DefSpeed = CondSet.ChangeSpeedUnit_mmToPlotterUnit(M_main.CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam)
            MaxSpeed = CondSet.ChangeSpeedUnit_mmToPlotterUnit(M_main.CFGFileData.Tool.BaseToolParam.SpeedParam.MaxParam)
            MinSpeed = CondSet.ChangeSpeedUnit_mmToPlotterUnit(M_main.CFGFileData.Tool.BaseToolParam.SpeedParam.MinParam)
            DecimalPoint = M_main.CFGFileData.Tool.BaseToolParam.SpeedParam.DecimalPoint
        Else
            DefSpeed = CondSet.ChangeSpeedUnit_mmToPlotterUnit(M_main.CFGFileData.Tool.ToolData(Tnum).SpeedParam.DefaultParam)
            MaxSpeed = CondSet.ChangeSpeedUnit_mmToPlotterUnit(M_main.CFGFileData.Tool.ToolData(Tnum).SpeedParam.MaxParam)
            MinSpeed = CondSet.ChangeSpeedUnit_mmToPlotterUnit(M_main.CFGFileData.Tool.ToolData(Tnum).SpeedParam.MinParam)
            DecimalPoint = M_main.CFGFileData.Tool.ToolData(Tnum).SpeedParam.DecimalPoint
        End If
        If Input_Str Is Nothing Then Input_Str = CStr(DefSpeed)
        ' Input_Str is the value restored when the typed text is unusable. A stored speed outside
        ' MinSpeed..MaxSpeed is replaced by the default, so a bad INI value is never put back into
        ' the box.
        If Val(Input_Str) > MaxSpeed Or Val(Input_Str) < MinSpeed Then
            Input_Str = CStr(DefSpeed)
        End If
        CommentSpeed = TextBox_CommentSpeed.Text
        ' Japanese input may contain full-width digits, which IsNumeric and CDbl would not read as
        ' a number.
        If M_main.AppLang = "JP" Then
            CommentSpeed = StrConv(CommentSpeed, VbStrConv.Narrow, 0)
        End If
        ' Text that is not numeric restores the fallback and exits, so the INI value keeps its
        ' previous speed.
        If Not IsNumeric(CommentSpeed) Then
            TextBox_CommentSpeed.Text = Input_Str
            Exit Sub
        End If
        ' DecimalPoint works as a scale factor for truncation. For example, with DecimalPoint = 10
        ' an entry of 12.37 becomes 123.7, is floored to 123, and is divided back to 12.3. Floor
        ' rounds toward negative infinity, so -1.25 becomes -1.3.
        Dim tmp As Single = CSng(CDbl(CommentSpeed))
        tmp = tmp * DecimalPoint
        tmp = CSng(Math.Floor(CDbl(tmp)))
        tmp = tmp / DecimalPoint
        CommentSpeed = tmp.ToString()
        ' Clamping comes after truncation, so an over-range entry ends exactly on the limit: with
        ' MaxSpeed = 60, an entry of 75.4 becomes 60.
        If CDbl(CommentSpeed) > MaxSpeed Then
            CommentSpeed = CStr(MaxSpeed)
        ElseIf CDbl(CommentSpeed) < MinSpeed Then
            CommentSpeed = CStr(MinSpeed)
        End If

        TextBox_CommentSpeed.Text = CommentSpeed
        ' The box keeps the plotter-unit value, but the INI data always holds millimetres.
        M_main.INIFileData.Other.CommentSpeed = CondSet.ChangeSpeedUnit_PlotterUnitTomm(CSng(CommentSpeed))
    End Sub

    ''' <summary>
    ''' Copies the six INI tool slots into PlotModule.EiTool indices 0 to 5. CShort throws if a slot
    ''' cannot be converted to a Short. The draw lengths and limits are then taken from
    ''' debug_m.EobjSetProp.
    ''' </summary>
    Private Sub SetToolParam()
        PlotModule.EiTool(0) = CShort(M_main.INIFileData.Plotter.Tool(0))
        PlotModule.EiTool(1) = CShort(M_main.INIFileData.Plotter.Tool(1))
        PlotModule.EiTool(2) = CShort(M_main.INIFileData.Plotter.Tool(2))
        PlotModule.EiTool(3) = CShort(M_main.INIFileData.Plotter.Tool(3))
        PlotModule.EiTool(4) = CShort(M_main.INIFileData.Plotter.Tool(4))
        PlotModule.EiTool(5) = CShort(M_main.INIFileData.Plotter.Tool(5))
        PlotModule.ErHighDrawLength = debug_m.EobjSetProp.HighLen
        PlotModule.ErLowDrawLength = debug_m.EobjSetProp.LowLen
        PlotModule.ErHighLimit = debug_m.EobjSetProp.HighLim
        PlotModule.ErLowLimit = debug_m.EobjSetProp.LowLim
    End Sub

    ''' <summary>
    ''' sizeParam 0 selects the normal icons with no padding, and 1 selects the _Large icons with 4
    ''' pixels of padding on the left and right. Any other value leaves the images and padding as
    ''' they are, but the toolbar is still refreshed. Items are looked up by key, so every key named
    ''' here must exist on Toolbar1.
    ''' </summary>
    Public Sub MenuIconSize_Change(ByVal sizeParam As Short)
        Dim ix As Short

        If sizeParam = 0 Then
            MDIForm1.Toolbar1.Items("Cplot").Image = My.Resources._29_Output_ver2
            MDIForm1.Toolbar1.Items("ToggleSet").Image = My.Resources._28_ToggleSettings
            MDIForm1.Toolbar1.Items("Tombo").Image = My.Resources._27_DetectMark
            MDIForm1.Toolbar1.Items("Swark").Image = My.Resources._26_WorkSettings
            MDIForm1.Toolbar1.Items("Smove").Image = My.Resources._24_ScreenMove
            MDIForm1.Toolbar1.Items("Szoomw").Image = My.Resources._23_ZoomWork
            MDIForm1.Toolbar1.Items("Szoome").Image = My.Resources._22_ZoomShape
            MDIForm1.Toolbar1.Items("Szoomm").Image = My.Resources._21_ZoomOut
            MDIForm1.Toolbar1.Items("Szoomp").Image = My.Resources._20_ZoomIn
            MDIForm1.Toolbar1.Items("Ckoment").Image = My.Resources._19_Comment
            MDIForm1.Toolbar1.Items("Cgroupdel").Image = My.Resources._18_UnGroup
            MDIForm1.Toolbar1.Items("Cgroup").Image = My.Resources._17_Group
            MDIForm1.Toolbar1.Items("Chaichi").Image = My.Resources._16_ArrayLinkCopy
            MDIForm1.Toolbar1.Items("Cen").Image = My.Resources._15_Scale
            MDIForm1.Toolbar1.Items("Cmirror").Image = My.Resources._14_Mirror
            MDIForm1.Toolbar1.Items("Ckaiten").Image = My.Resources._13_Rotate
            MDIForm1.Toolbar1.Items("Ccopy").Image = My.Resources._12_LinkCopy
            MDIForm1.Toolbar1.Items("Cmove").Image = My.Resources._11_Move
            MDIForm1.Toolbar1.Items("Past").Image = My.Resources._10_Past
            MDIForm1.Toolbar1.Items("Copy").Image = My.Resources._9_Copy
            MDIForm1.Toolbar1.Items("Cut").Image = My.Resources._8_Cut
            MDIForm1.Toolbar1.Items("Redo").Image = My.Resources._7_Redo
            MDIForm1.Toolbar1.Items("Undo").Image = My.Resources._6_Undo
            MDIForm1.Toolbar1.Items("Ssave").Image = My.Resources._5_Save
            MDIForm1.Toolbar1.Items("Smopen").Image = My.Resources._4_MDT_FileOpen
            MDIForm1.Toolbar1.Items("Sdopen").Image = My.Resources._3_DXF_FileOpen
            MDIForm1.Toolbar1.Items("Snew").Image = My.Resources._2_New

            ' The padding loop goes by index over every item, including any item not given an
            ' image above.
            For ix = 0 To MDIForm1.Toolbar1.Items.Count - 1
                MDIForm1.Toolbar1.Items(ix).Padding = New Padding(0, 0, 0, 0)
            Next
        ElseIf sizeParam = 1 Then
            MDIForm1.Toolbar1.Items("Cplot").Image = My.Resources._29_Output_ver2_Large
            MDIForm1.Toolbar1.Items("ToggleSet").Image = My.Resources._28_ToggleSettings_Large
            MDIForm1.Toolbar1.Items("Tombo").Image = My.Resources._27_DetectMark_Large
            MDIForm1.Toolbar1.Items("Swark").Image = My.Resources._26_WorkSettings_Large
            MDIForm1.Toolbar1.Items("Smove").Image = My.Resources._24_ScreenMove_Large
            MDIForm1.Toolbar1.Items("Szoomw").Image = My.Resources._23_ZoomWork_Large
            MDIForm1.Toolbar1.Items("Szoome").Image = My.Resources._22_ZoomShape_Large
            MDIForm1.Toolbar1.Items("Szoomm").Image = My.Resources._21_ZoomOut_Large
            MDIForm1.Toolbar1.Items("Szoomp").Image = My.Resources._20_ZoomIn_Large
            MDIForm1.Toolbar1.Items("Ckoment").Image = My.Resources._19_Comment_Large
            MDIForm1.Toolbar1.Items("Cgroupdel").Image = My.Resources._18_UnGroup_Large
            MDIForm1.Toolbar1.Items("Cgroup").Image = My.Resources._17_Group_Large
            MDIForm1.Toolbar1.Items("Chaichi").Image = My.Resources._16_ArrayLinkCopy_Large
            MDIForm1.Toolbar1.Items("Cen").Image = My.Resources._15_Scale_Large
            MDIForm1.Toolbar1.Items("Cmirror").Image = My.Resources._14_Mirror_Large
            MDIForm1.Toolbar1.Items("Ckaiten").Image = My.Resources._13_Rotate_Large
            MDIForm1.Toolbar1.Items("Ccopy").Image = My.Resources._12_LinkCopy_Large
            MDIForm1.Toolbar1.Items("Cmove").Image = My.Resources._11_Move_Large
            MDIForm1.Toolbar1.Items("Past").Image = My.Resources._10_Past_Large
            MDIForm1.Toolbar1.Items("Copy").Image = My.Resources._9_Copy_Large
            MDIForm1.Toolbar1.Items("Cut").Image = My.Resources._8_Cut_Large
            MDIForm1.Toolbar1.Items("Redo").Image = My.Resources._7_Redo_Large
            MDIForm1.Toolbar1.Items("Undo").Image = My.Resources._6_Undo_Large
            MDIForm1.Toolbar1.Items("Ssave").Image = My.Resources._5_Save_Large
            MDIForm1.Toolbar1.Items("Smopen").Image = My.Resources._4_MDT_FileOpen_Large
            MDIForm1.Toolbar1.Items("Sdopen").Image = My.Resources._3_DXF_FileOpen_Large
            MDIForm1.Toolbar1.Items("Snew").Image = My.Resources._2_New_Large

            ' The extra horizontal padding spaces out the large icons. The small set resets it to
            ' zero, so switching back and forth always ends with a consistent layout.
            For ix = 0 To MDIForm1.Toolbar1.Items.Count - 1
                MDIForm1.Toolbar1.Items(ix).Padding = New Padding(4, 0, 4, 0)
            Next
        End If
        ' Repaints the toolbar so the new images and padding appear at once.
        MDIForm1.Toolbar1.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the INI comment output flag into the output field of the CAMLINK2_comment layer of
    ''' the current drawing. It does nothing when CheckLayerDataExists returns nonzero or when that
    ''' layer is missing.
    ''' </summary>
    Public Sub SetCommentOutput()
        Dim my_layerList As New List(Of debug_m.LayerTable)
        '既存データチェック
        If LayerDataEdit.CheckLayerDataExists(debug_m.Eizumenid) <> 0 Then

            Exit Sub
        End If

        '読み込んだコメントレイヤーを訂正する
        LayerDataEdit.CopyLayerListData(debug_m.layerTableData(debug_m.Eizumenid), my_layerList)
        Dim commentLayer As debug_m.LayerTable
        ' The index is found in the drawing's own table but used on the copy, so the copy must
        ' keep the same layer order. An index of -1 means there is no comment layer, and nothing
        ' is written back.
        Dim commentLayerIndex As Short = LayerDataEdit.GetLayerIndexFromLayerName("CAMLINK2_comment", debug_m.layerTableData(debug_m.Eizumenid))
        If commentLayerIndex <> -1 Then
            ' The element is taken out, changed and stored back into the list before the whole
            ' list is copied over the drawing's table. That write-back is what makes the change
            ' stick if LayerTable is a structure.
            commentLayer = my_layerList(commentLayerIndex)
            commentLayer.output = M_main.INIFileData.Other.CommentOutput
            my_layerList(commentLayerIndex) = commentLayer
            LayerDataEdit.CopyLayerListData(my_layerList, debug_m.layerTableData(debug_m.Eizumenid))
        End If

    End Sub

End Class
