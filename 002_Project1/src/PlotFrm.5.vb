Option Strict Off
Option Explicit On
Partial Friend Class PlotFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the dialog up from the saved output settings (the reverse of INISettingSave), the
    ''' machine's .CFG options, the plot, user and work areas and the drawing's extent (the offset
    ''' preview), the tool list and the plotter state. Control events raised while loading are told
    ''' apart by fPlotFrm_LoadDone; Cancel restores SaveOutputSetting.
    ''' </summary>
    Private Sub PlotFrm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The mark flag is read once here and decides below whether the mark settings frame can be
        ' used at all.
        Dim tombo As Boolean = jele3(Eizumenid).TomboInfoStruct.Tomboflag

        ' This flag stays False until the last line of Load, so handlers fired by the assignments
        ' below can tell they were raised while loading.
        fPlotFrm_LoadDone = False
        fNoCutter = False
        SameFlag = False
        TraceOutputMode = False
        SaveOutputSetting = INIFileData.OutputSetting
        bOutputArea = CFGFileData.Config.OutputArea

        ' Clearing first keeps the entries from doubling if the form is loaded again. Indexes 0 to
        ' 3 hold the same four entries in both combos. Only the head-position combo has a fifth
        ' entry, index 4, which stands for stored code 5.
        EndHeadLocate_ComboBox.Items.Clear()
        EndHeadLocate_ComboBox.Items.AddRange(New Object() {My.Resources.str0595, My.Resources.str0304, My.Resources.str0302, My.Resources.str0303, My.Resources.str0475})
        EdgeDetection_Corner_ComboBox.Items.Clear()
        EdgeDetection_Corner_ComboBox.Items.AddRange(New Object() {My.Resources.str0595, My.Resources.str0304, My.Resources.str0302, My.Resources.str0303})

        With INIFileData.OutputSetting
            ' The output-file box follows the global EfFile, not a member of OutputSetting.
            OutputFile_Check.Checked = EfFile
            DivideCut_Check.Checked = .DivideCut
            StartBlowerON_Check.Checked = .StartBlowerON
            EndBlowerOFF_Check.Checked = .EndBlowerOFF
            AllPenOutput_Check.Checked = .AllPenOutput
            ' Speeds are stored in mm units and shown in plotter units. The conversion runs on the
            ' way in.
            AllPenOutputSpeed_Text.Text = CStr(CondSet.ChangeSpeedUnit_mmToPlotterUnit(.AllPenOutputSpeed))
            AllPenOutputPress_Text.Text = CStr(.AllPenOutputPress)
            TraceOutputSpeed_Text.Text = CStr(CondSet.ChangeSpeedUnit_mmToPlotterUnit(.TraceOutputSpeed))
            ' The "Old" values are read back from the boxes, so they hold the shown plotter-unit
            ' numbers, not the stored mm values.
            AllPenOutputSpeedOld = Val(AllPenOutputSpeed_Text.Text)
            AllPenOutputPressOld = Val(AllPenOutputPress_Text.Text)
            TraceOutputSpeedOld = Val(TraceOutputSpeed_Text.Text)
            OffsetSettingX_Text.Text = CStr(ErXoffset)
            OffsetSettingY_Text.Text = CStr(ErYoffset)

            EndHeadLocate_Check.Checked = .EndHeadLocateFlag
            ' Codes 0 to 3 are the first four entries and 5 the last; there is no code 4.
            EndHeadLocate_ComboBox.SelectedIndex = IIf(.EndHeadLocate = 5, 4, IIf(.EndHeadLocate >= 0 And .EndHeadLocate <= 3, .EndHeadLocate, 0))
            EndHeadLocateOffsetX_Text.Text = CStr(.EndHeadLocateOffsetX)
            EndHeadLocateOffsetY_Text.Text = CStr(.EndHeadLocateOffsetY)

            ' Only code 1 means a single copy; every other stored value selects the multi-copy
            ' option.
            If .TomboCopyType = 1 Then
                TomboCopyTypeSingle_Option.Checked = True
            Else
                TomboCopyTypeMulti_Option.Checked = True
            End If
            ' NumericUpDown.Value throws when given a number outside Minimum..Maximum, so each
            ' stored value is clamped first. For example, with Minimum 1 a stored count of 0 shows
            ' as 1.
            TomboCopyCountX_UpDown.Value = InRange(.TomboCopyCountX, TomboCopyCountX_UpDown)
            TomboCopyCountY_UpDown.Value = InRange(.TomboCopyCountY, TomboCopyCountY_UpDown)
            TomboCopyOffsetX_UpDown.Value = InRange(.TomboCopyOffsetX, TomboCopyOffsetX_UpDown)
            TomboCopyOffsetY_UpDown.Value = InRange(.TomboCopyOffsetY, TomboCopyOffsetY_UpDown)
            ' Stored codes 1, 2, 4 and 5 belong to the first to fourth option.
            TomboSearchPosFirst1_Option.Checked = (.TomboSearchPosFirst = 1)
            ' Every option is assigned explicitly, so a stored code outside 1, 2, 4 and 5 (such as
            ' 3) leaves all four options unchecked.
            TomboSearchPosFirst2_Option.Checked = (.TomboSearchPosFirst = 2)
            TomboSearchPosFirst3_Option.Checked = (.TomboSearchPosFirst = 4)
            TomboSearchPosFirst4_Option.Checked = (.TomboSearchPosFirst = 5)
            TomboSearchPosAfter1_Option.Checked = (.TomboSearchPosAfter = 1)
            TomboSearchPosAfter2_Option.Checked = (.TomboSearchPosAfter = 2)
            TomboSearchPosAfter3_Option.Checked = (.TomboSearchPosAfter = 4)
            TomboSearchPosAfter4_Option.Checked = (.TomboSearchPosAfter = 5)
            TomboSizeAdjust_Check.Checked = .TomboSizeAdjust

            EdgeDetection_Check.Checked = .EdgeFlag
            ' A corner code outside 0..3 falls back to the first entry.
            EdgeDetection_Corner_ComboBox.SelectedIndex = IIf(.EdgeCorner >= 0 And .EdgeCorner <= 3, .EdgeCorner, 0)
            ' Stored ways 0 to 3 select the first to fourth option.
            EdgeDetection_Way1_Option.Checked = (.EdgeWay = 0)
            EdgeDetection_Way2_Option.Checked = (.EdgeWay = 1)
            EdgeDetection_Way3_Option.Checked = (.EdgeWay = 2)
            EdgeDetection_Way4_Option.Checked = (.EdgeWay = 3)
            ' A direction of 0 means X and 1 means Y; any other value leaves both options
            ' unchecked.
            ReverseCutDirectionX_Option.Checked = (.ReverseCutDirection = 0)
            ReverseCutDirectionY_Option.Checked = (.ReverseCutDirection = 1)
            FluteDirectionOutPut_Check.Checked = .FluteOutput
            ' Code 1 is horizontal and anything else is vertical, so exactly one of the two is
            ' checked.
            FluteDirectionH_button.Checked = (.FluteDirection = 1)
            FluteDirectionV_button.Checked = (.FluteDirection <> 1)
            ' The reverse-cut handler sets the enabled state of the edge and mark items either way.
            ReverseCut_Check.Checked = .ReverseCut
        End With
        ' Setting Checked to the value it already had raises no change event. The handlers are
        ' therefore called directly, so the enabled state always matches the loaded values.
        ReverseCut_CheckStateChanged(ReverseCut_Check, EventArgs.Empty)
        AllPenOutputItemEnable(AllPenOutput_Check.Checked)
        EndHeadLocateItemEnable(EndHeadLocate_Check.Checked)
        FluteDirectionOutPut_CheckStateChanged(FluteDirectionOutPut_Check, EventArgs.Empty)

        ' What the machine offers; mark settings only for a drawing with recognised marks.
        TomboSetting_Frame.Enabled = tombo
        ' The copy-offset controls exist only on machines whose CFG enables them.
        TomboCopyOffset_Label.Visible = CFGFileData.Config.TomboCopyOffset
        TomboCopyOffsetX_UpDown.Visible = CFGFileData.Config.TomboCopyOffset
        TomboCopyOffsetY_UpDown.Visible = CFGFileData.Config.TomboCopyOffset
        TomboCopyOffsetX_Image.Visible = CFGFileData.Config.TomboCopyOffset
        TomboCopyOffsetY_Image.Visible = CFGFileData.Config.TomboCopyOffset
        ReverseCut_Frame.Visible = CFGFileData.Config.ReverseCut
        ' The edge detection frame is tied to the same CFG switch as reverse cut.
        EdgeDetection_Frame.Visible = CFGFileData.Config.ReverseCut
        TraceOutput_Button.Visible = CFGFileData.Config.TraceOutput
        TraceOutputSpeed_Label.Visible = CFGFileData.Config.TraceOutput
        TraceOutputSpeed_Text.Visible = CFGFileData.Config.TraceOutput
        TraceOutputSpeedUnit_Label.Visible = CFGFileData.Config.TraceOutput
        FluteDirection_Flame.Visible = CFGFileData.Config.FluteEnable

        ' Offset preview: plotter, user and work areas and the drawing, to one scale, Y upward.
        SeekMinimam()
        ' The preview keeps Y upward, so Top holds the largest Y and Bottom the smallest, as
        ' SeekMinimam leaves them in EsMaxy and EsMiniy.
        EtMaxDataArea.rectLeft = EsMinix
        EtMaxDataArea.rectRight = EsMaxx
        EtMaxDataArea.Top = EsMaxy
        EtMaxDataArea.Bottom = EsMiniy
        MaxWidth = CFGFileData.Config.Width
        MaxHeight = CFGFileData.Config.Height
        UserWidth = INIFileData.Plotter.UserWidth
        UserHeight = INIFileData.Plotter.UserHeight
        WorkWidth = jele3(Eizumenid).WK_HL
        WorkHeight = jele3(Eizumenid).WK_VR
        ' These are the drawing's own width and height in drawing units, before scaling.
        ZukeiWidth = EtMaxDataArea.rectRight - EtMaxDataArea.rectLeft
        ZukeiHeight = EtMaxDataArea.Top - EtMaxDataArea.Bottom
        ShapeAreaWidth = ShapeContainer1.Width
        ShapeAreaHeight = ShapeContainer1.Height
        ' One scale fits the larger of the plotter and user areas into the preview. For example, a
        ' 400 x 200 container with areas at most 1000 wide and 800 high gives Min(0.4, 0.25) =
        ' 0.25.
        rBairitu = Math.Min(ShapeAreaWidth / Math.Max(MaxWidth, UserWidth), ShapeAreaHeight / Math.Max(MaxHeight, UserHeight))
        ' All three areas share the preview's lower-left corner as their origin.
        PlaceAreaShape(OffsetSettingPlotter_Shape, MaxWidth, MaxHeight)
        PlaceAreaShape(OffsetSettingUser_Shape, UserWidth, UserHeight)
        PlaceAreaShape(OffsetSettingWork_Shape, WorkWidth, WorkHeight)
        ' The work area shape appears only when the drawing has a work area flag.
        OffsetSettingWork_Shape.Visible = (jele3(Eizumenid).WK_Flag <> 0)
        ' Y is flipped for the screen. For example, with a preview 200 high, scale 0.25, drawing
        ' height 400, bottom 0 and Y offset 100, the top is 200 - 100 - 25 = 75. The shape's lower
        ' edge then sits 25 pixels (100 units) above the preview's bottom.
        ShapeZukei.SetBounds(CInt(rBairitu * (EtMaxDataArea.rectLeft + ErXoffset)), _
                             CInt(ShapeAreaHeight - rBairitu * ZukeiHeight - rBairitu * (EtMaxDataArea.Bottom + ErYoffset)), _
                             CInt(rBairitu * ZukeiWidth), CInt(rBairitu * ZukeiHeight))

        makeToolList()

        ' The plotter state (toggle area) is polled only when the toggle setting is usable.
        ToggleCheck()
        MachineState_GroupBox.Visible = jele3(Eizumenid).ToggleSetting
        If jele3(Eizumenid).ToggleSetting = True Then
            ' A System.Threading.Timer calls TimerEvent on a thread-pool thread, at once and then
            ' every 1000 ms. Holding it in mtimer keeps it from being collected.
            mtimer = New System.Threading.Timer(AddressOf TimerEvent, Nothing, 0, 1000)
        End If

        ' From here on, control events come from the user.
        fPlotFrm_LoadDone = True
    End Sub

    ''' <summary>
    ''' The left edge is at 0 and the top is set so that the bottom edge rests on the preview's
    ''' bottom. For example, with height 200, scale 0.25 and h 800, the top is 0 and the shape fills
    ''' the full height.
    ''' </summary>
    Private Sub PlaceAreaShape(ByVal shape As Microsoft.VisualBasic.PowerPacks.RectangleShape, ByVal w As Single, ByVal h As Single)
        shape.SetBounds(0, CInt(ShapeAreaHeight - rBairitu * h), CInt(rBairitu * w), CInt(rBairitu * h))
    End Sub

    ''' <summary>
    ''' Gives v pinned to the box's Minimum..Maximum, compared as Decimal.
    ''' </summary>
    Private Function InRange(ByVal v As Decimal, ByVal box As System.Windows.Forms.NumericUpDown) As Decimal
        Return Math.Min(box.Maximum, Math.Max(box.Minimum, v))
    End Function
End Class
