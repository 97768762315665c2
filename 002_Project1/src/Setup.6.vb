Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class Setup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OK keeps what the dialog shows: the INI data (written to CAMLINK.INI), the DXF colour
    ''' settings (FavSettings.csv) and, for a newly chosen plotter, its series folder.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_Button.Click
        ' With no model chosen, nothing is stored and the dialog stays open.
        If UsePlotter_Combo.SelectedIndex = -1 Then
            MsgBox(My.Resources.str1196)
            Exit Sub
        End If
        ' The value checks run before any field of INIFileData is touched, so a failed check
        ' leaves the INI data as it was. The first failure ends the click.
        If Not CheckMakeLineDisVal() Then Exit Sub
        If Not CheckSamePointVal() Then Exit Sub
        If Not CheckMakeLineDegVal() Then Exit Sub

        With INIFileData
            .Plotter.UsePlotter = GetUsePlotterName()
            ' Val reads the leading number of the text and gives 0 when there is none, so an entry
            ' of "abc" stores a width of 0.
            .Plotter.UserWidth = Val(ValidOutputAreaX_Text.Text)
            .Plotter.UserHeight = Val(ValidOutputAreaY_Text.Text)
            ' Centre origin is stored as code 4; otherwise the origin comes from the machine's
            ' CFG.
            If OriginSelectCenter_Radio.Checked Then
                .Plotter.Origin = 4
            Else
                .Plotter.Origin = CFGFileData.Config.Origin
            End If

            ' The port type is chosen by the same text comparison as SetCommunicationTab, with
            ' Serial as the fallback.
            If PortType_Combo.Text = My.Resources.str0702 Then
                .Communication.PortType = "USB"
            ElseIf PortType_Combo.Text = My.Resources.str0703 Then
                .Communication.PortType = "LAN"
            Else
                .Communication.PortType = "Serial"
            End If
            .Communication.PortName = PortName_Combo.Text
            .Communication.ComIPAddressFlag = IPAddress_CheckBox.Checked
            .Communication.ComIPAddressName = IPAddress_TextBox.Text
            ' Each group sets its field only from the option that is checked. If none in a group
            ' is checked, that field keeps its earlier value.
            If Baudrate1200_Option.Checked Then .Communication.Baudrate = 1200
            If Baudrate2400_Option.Checked Then .Communication.Baudrate = 2400
            If Baudrate4800_Option.Checked Then .Communication.Baudrate = 4800
            If Baudrate9600_Option.Checked Then .Communication.Baudrate = 9600
            If Baudrate19200_Option.Checked Then .Communication.Baudrate = 19200
            If Baudrate38400_Option.Checked Then .Communication.Baudrate = 38400
            ' Stop bits are stored as codes 0, 1 and 2 for 1, 1.5 and 2 bits, not as the bit
            ' count.
            If Stopbit1_Option.Checked Then .Communication.StopBit = 0
            If Stopbit15_Option.Checked Then .Communication.StopBit = 1
            If Stopbit2_Option.Checked Then .Communication.StopBit = 2
            If Databit7_Option.Checked Then .Communication.DataBit = 7
            If Databit8_Option.Checked Then .Communication.DataBit = 8
            If ParityNon_Option.Checked Then .Communication.Parity = 0
            If ParityOdd_Option.Checked Then .Communication.Parity = 1
            If ParityEven_Option.Checked Then .Communication.Parity = 2
            .Communication.HandShake = Handshake_Check.Checked

            .Other.DBBackupFlag = DBBackup_Check.Checked
            .Other.DBBackupFolder = DBBackupFolder_Text.Text
            ' The boxes show thousandths of the stored unit, so an entry of 50 is stored as 0.05.
            .Other.SamePointWidth = Val(SamePointWidth_Text.Text) / 1000.0!
            .Other.MakeLineDis = Val(MakeLineDis_Text.Text) / 1000.0!
            .Other.MakeLineDeg = Val(MakeLineDeg_Text.Text)
        End With
        ' The backup flag and folder are also copied to the globals that the rest of the program
        ' reads.
        DBbackup = INIFileData.Other.DBBackupFlag
        DBBackUpPath = INIFileData.Other.DBBackupFolder

        ' A new plotter gets its series folder with the condition templates.
        If INIReadFirst Or INIFileData.Plotter.UsePlotter <> SaveINIFileData.Plotter.UsePlotter Then
            CFGFileRead(INIFileData.Plotter.UsePlotter)
            MakeMachineDBFile()
        End If
        ' Everything else is saved and applied before INIFileWrite writes the INI data.
        FavSettingsSave()
        MenuIconSize_Change(INIFileData.Other.MenuIconSize)
        SetCommentOutput()
        INIFileWrite()
        ' The first-run flag is cleared only after the INI data has been written.
        INIReadFirst = False

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel puts back the INI data taken at Load and, when another plotter was tried, its CFG.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
        ' Choosing another model read its CFG into CFGFileData, so the saved model's CFG is read
        ' again before the INI snapshot is put back.
        If GetUsePlotterName() <> SaveINIFileData.Plotter.UsePlotter Then CFGFileRead(SaveINIFileData.Plotter.UsePlotter)
        INIFileData = SaveINIFileData
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The CFG file name (without .cfg) of the model chosen: Load fills the combo in Plotterlist order.
    ''' </summary>
    Private Function GetUsePlotterName() As String
        ' With nothing selected, the name already in the INI data is returned, so callers always
        ' get a name.
        If UsePlotter_Combo.SelectedIndex = -1 Then Return INIFileData.Plotter.UsePlotter
        ' The path in Plotterlist is reduced to its bare name. For example, "dir\ABC.cfg" gives
        ' "ABC".
        Return System.IO.Path.GetFileNameWithoutExtension(Plotterlist(UsePlotter_Combo.SelectedIndex))
    End Function

    ''' <summary>
    ''' Another model reads its CFG and takes its default output area, origin and communication
    ''' settings (SetINIReadCFGData), which the dialog then shows.
    ''' </summary>
    Private Sub UsePlotter_Combo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UsePlotter_Combo.SelectedIndexChanged
        ' Index -1 is raised when the selection is cleared, and then there is no model to read.
        If UsePlotter_Combo.SelectedIndex = -1 Then Exit Sub
        ' Selecting the model already in use again keeps the values the user has edited.
        If UsePlotter_Combo.Text = SetPlotterName Then Exit Sub
        SetPlotterName = UsePlotter_Combo.Text
        CFGFileRead(GetUsePlotterName())
        ' The CFG defaults overwrite the INI output area, origin and communication settings. The
        ' UI is then refreshed from the CFG first and the INI parameters second.
        SetINIReadCFGData(INIFileData, CFGFileData)
        setUIToCFGFileData()
        setUIParamINIFileData()
    End Sub

    Private Sub PortType_Combo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PortType_Combo.SelectedIndexChanged
        SetCommunicationTab()
    End Sub

    ''' <summary>
    ''' A parallel (LPT) port takes no serial parameters (fLptSelected, as Page2_On reads it).
    ''' </summary>
    Private Sub PortName_Combo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PortName_Combo.SelectedIndexChanged
        ' Only the first three characters are compared, so "LPT1" counts as parallel and "COM1"
        ' does not.
        fLptSelected = (VB.Left(PortName_Combo.Text, 3) = "LPT")
        If fLptSelected Then
            ParamFalse()
        Else
            ParamTrue()
            ' ParamTrue enables every option, so the restriction for 8 data bits is applied again
            ' afterwards.
            If Databit8_Option.Checked Then ParityFalse()
        End If
    End Sub

    Private Sub DBBackup_Check_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBBackup_Check.CheckStateChanged
        DBBackupFolder_Label.Enabled = DBBackup_Check.Checked
        DBBackupFolder_Text.Enabled = DBBackup_Check.Checked
    End Sub

    Private Sub DBBackupFolder_Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBBackupFolder_Text.Enter
        ' When the box is entered by a click, selecting at once would be undone as the click
        ' places the caret. The selection is therefore deferred to MouseDown through the flag.
        ' When the box is entered by keyboard, the text is selected at once.
        If System.Windows.Forms.Control.MouseButtons <> System.Windows.Forms.MouseButtons.None Then
            bClickAllSelectFlag_DBBackupFolderText = True
        Else
            DBBackupFolder_Text.SelectAll()
        End If
    End Sub

    Private Sub DBBackupFolder_Text_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DBBackupFolder_Text.MouseDown
        ' The flag is cleared after one use, so later clicks in the box place the caret normally.
        If bClickAllSelectFlag_DBBackupFolderText Then
            DBBackupFolder_Text.SelectAll()
            bClickAllSelectFlag_DBBackupFolderText = False
        End If
    End Sub

    ''' <summary>
    ''' Puts the output area back to the plotter's own size from its CFG.
    ''' </summary>
    Private Sub ValidOutputAreaReSet_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ValidOutputAreaReSet_Button.Click
        ' Only the boxes change here; the values are stored when OK is pressed.
        ValidOutputAreaX_Text.Text = CStr(CFGFileData.Config.Width)
        ValidOutputAreaY_Text.Text = CStr(CFGFileData.Config.Height)
    End Sub

End Class
