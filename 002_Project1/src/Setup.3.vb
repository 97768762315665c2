' Sets up the Setup dialog when it opens, and handles a few of its control events. On load it
' fills every caption from resources and lists the machine .cfg files in a folder under the
' application directory. It shows each file's Model name in the plotter combo and selects the
' model now in use. It then copies settings into the controls in a fixed order: CFGFileData first,
' which builds the port-type list and the Z-origin enable state, then INIFileData, then the DXF
' tab. The DXF tab maps cut-condition IDs from FavSettings row 0 onto combos filled from CondSet's
' grid. Each Enter/MouseDown handler pair shares a form-level flag, so a text box that gets focus
' by a mouse click still selects all of its text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Imports Project1.IFDDHandler
Imports Project1.Common

Partial Friend Class Setup
    Inherits System.Windows.Forms.Form

#Region " Private Methods "
    Private Sub Setup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Taken before any control is loaded, so it holds INIFileData as it stood when the dialog
        ' opened; the tool and station arrays are copied, as Tool Settings changes them in place.
        SaveINIFileData = INIFileData
        SaveINIFileData.Plotter.Tool = INIFileData.Plotter.Tool.Clone()
        SaveINIFileData.Plotter.Station = INIFileData.Plotter.Station.Clone()

        ' フォームの表示位置を指定する
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, BoundsSpecified.Location)

        '*** 文字列設定 ***************************************************************************
        Me.Text = My.Resources.str0550

        ' The captions below come only from resources and set no state. The origin caption set
        ' here can be replaced later by setUIToCFGFileData.
        Me.Other_TabPage.Text = My.Resources.str0551
        SettingReadDXF_Frame.Text = My.Resources.str1387
        SettingOutput_Frame.Text = My.Resources.str1388
        SamePointWidth_Label.Text = My.Resources.str0555
        MakeLineDis_Label.Text = My.Resources.str1389
        MakeLineDeg_Label.Text = My.Resources.str1390
        MakeLineDegUnit_Label.Text = My.Resources.str1220

        DBBackup_Frame.Text = My.Resources.str0561
        DBBackup_Check.Text = My.Resources.str0562
        DBBackupFolder_Label.Text = My.Resources.str0563

        SettingMenuIconsize.Text = My.Resources.str1403
        MenuIcon_small.Text = My.Resources.str1404
        MenuIcon_Large.Text = My.Resources.str1405
        '*** 文字列設定 ***************************************************************************

        '*** 文字列設定 ***************************************************************************
        CommunicationSetting_TabPage.Text = My.Resources.str0672                                                'ダイアログのタイトル
        PortTypeCombo_Label.Text = My.Resources.str0704                                                         '通信タイプ
        IPAddress_CheckBox.Text = My.Resources.str0705

        '*** 文字列設定 0921
        DXFSettings_TabPage.Text = My.Resources.str1445
        Label_DXFdiscription.Text = My.Resources.str1446
        Label_ColorCutCondition.Text = My.Resources.str0809
        Label_ColorOutPut.Text = My.Resources.str0806

        GroupBox_Text.Text = My.Resources.str1447
        CheckBox_TextDivide.Text = My.Resources.str1448
        Label_TextColor.Text = My.Resources.str1449
        CheckBox_DimentionDivide.Text = My.Resources.str1450
        Label_DimentionColor.Text = My.Resources.str1451
        GroupBox_comment.Text = My.Resources.str1452
        RadioButton_CommentPen.Text = My.Resources.str0325 ' "筆で書く"
        RadioButton_CommentNonPlot.Text = My.Resources.str1454
        Label_CommentPress.Text = My.Resources.str0323
        Label_CommentSpeed.Text = My.Resources.str0324
        Label_commentColor.Text = My.Resources.str1453

        ' The first tab is selected before its change handler is called directly further down.
        SSTab1.SelectedIndex = 0
        '*** 文字列設定０９２１'
        '*** 文字列設定 ***************************************************************************

        '*** 文字列設定 ***************************************************************************
        PlotterSetting_TabPage.Text = My.Resources.str0581
        UsePlotter_Frame.Text = My.Resources.str0582
        PortName_Label.Text = My.Resources.str0583
        Baudrate_Frame.Text = My.Resources.str0584
        Stopbit_Frame.Text = My.Resources.str0585
        Handshake_Check.Text = My.Resources.str0586
        ValidOutputArea_Frame.Text = My.Resources.str0587
        Databit_Frame.Text = My.Resources.str0588
        Parity_Frame.Text = My.Resources.str0589
        ParityNon_Option.Text = My.Resources.str0590
        ParityOdd_Option.Text = My.Resources.str0591
        ParityEven_Option.Text = My.Resources.str0592
        ValidOutputAreaReSet_Button.Text = My.Resources.str0593
        OriginSelect_Frame.Text = My.Resources.str0594
        OriginSelectPlotterOrigin_Radio.Text = My.Resources.str0595
        OriginSelectCenter_Radio.Text = My.Resources.str0596
        ToolSet_Button.Text = My.Resources.str0597
        Cancel_Button.Text = My.Resources.str0307
        '*** 文字列設定 ***************************************************************************

        '*** 文字列設定 0992
        ZPosSetMethod_Frame.Text = My.Resources.str0913
        ZPosSetMediaTop0_RadioButton.Text = My.Resources.str0914
        ZPosSetFeltTop0_RadioButton.Text = My.Resources.str0915

        ' The Tool Settings button is shown only when the configuration's tool-name selection is
        ' off.
        If CFGFileData.Tool.ToolNameSelect = True Then
            ToolSet_Button.Visible = False
        Else
            ToolSet_Button.Visible = True
        End If

        ' The name is cleared here and set again only when a plotter is already recorded in
        ' INIFileData.
        SetPlotterName = ""

        ' The handler is called by hand, so its per-tab setup runs for tab 0 even if setting
        ' SelectedIndex raised no event.
        SSTab1_SelectedIndexChanged(SSTab1, New System.EventArgs())

        ' When INIReadFirst is True, the dialog cannot be cancelled.
        If INIReadFirst = True Then
            Cancel_Button.Enabled = False
        Else
            Cancel_Button.Enabled = True
        End If

        tempString = My.Application.Info.DirectoryPath & "\" & MACHINE_CFG_FOLDER_NAME

        '
        '**  もし Path が "\" で終わっていたら取り除く
        '
        If VB.Right(tempString, 1) = "\" Then
            tempString = VB.Left(tempString, Len(tempString) - 1)
        End If

        '
        '**  カレントディレクトリの移動
        ChDir(tempString)

        Dim intCount As Integer = 0
        Dim i As Short

        UsePlotter_Combo.Items.Clear()

        ' Dir matches against the current directory set by ChDir above, and that directory stays
        ' changed after load. An empty result means no .cfg file was found. In that case only the
        ' message appears, and none of the control setup below runs.
        Dim dirFile As String = Dir("*.cfg")
        If dirFile = "" Then
            MsgBox(My.Resources.str1118)
        Else
            ' With Sorted on, the file names are stored in the combo's alphabetical order.
            ' Plotterlist(i) then holds the i-th file name in that sorted order.
            UsePlotter_Combo.Sorted = True
            While dirFile <> ""
                UsePlotter_Combo.Items.Add(dirFile)
                intCount = intCount + 1
                dirFile = Dir()
            End While

            For i = 0 To intCount - 1
                Plotterlist(i) = UsePlotter_Combo.Items(i) 'データを格納
            Next

            ' The combo is reused for model names. Sorting is switched off first, so the models
            ' keep the same order as the files they came from.
            UsePlotter_Combo.Sorted = False
            UsePlotter_Combo.Items.Clear()

            Dim model As String = ""
            Dim result As Boolean
            For i = 0 To intCount - 1
                ' Reads the Model key of the Config section from each file. A model is added only
                ' when the read succeeds, so after a failed read, the combo positions of later
                ' models no longer equal their Plotterlist indices.
                result = INICFGReadWrapper(tempString & "\" & Plotterlist(i), "Config", "Model", model)
                If result = True Then
                    UsePlotter_Combo.Items.Add(model)
                End If
            Next

            ' The selection matches CFGFileData.Config.ModelName, not the stored UsePlotter
            ' string. If no item matches, the combo has no selection, because the Clear above
            ' reset SelectedIndex to -1.
            If INIFileData.Plotter.UsePlotter <> "" Then
                Dim plotterModel As String
                plotterModel = CFGFileData.Config.ModelName
                SetPlotterName = plotterModel
                For i = 0 To UsePlotter_Combo.Items.Count - 1
                    If UsePlotter_Combo.Items(i) = plotterModel Then
                        UsePlotter_Combo.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                ' With no plotter recorded yet, the first model in the list becomes the default.
                UsePlotter_Combo.Text = UsePlotter_Combo.Items(0)
                UsePlotter_Combo.SelectedIndex = 0
            End If


            ' When bOpenWindow is True, the plotter, the output-area size and the DXF read frame
            ' are locked.
            If bOpenWindow = True Then
                UsePlotter_Combo.Enabled = False
                ValidOutputAreaX_Text.Enabled = False
                ValidOutputAreaY_Text.Enabled = False
                ValidOutputAreaReSet_Button.Enabled = False
                SettingReadDXF_Frame.Enabled = False
            Else
                SettingReadDXF_Frame.Enabled = True
                ValidOutputAreaX_Text.Enabled = True
                ValidOutputAreaY_Text.Enabled = True
                ValidOutputAreaReSet_Button.Enabled = True

            End If

            ' The communication controls are locked by comparing the main menu toggle's caption
            ' with a resource string.
            If CStr(MDIForm1.toggle_setting_menu.Text) = My.Resources.str0721 Then
                PortType_Combo.Enabled = False
                PortName_Combo.Enabled = False
                IPAddress_CheckBox.Enabled = False
            Else
                PortType_Combo.Enabled = True
                PortName_Combo.Enabled = True
                IPAddress_CheckBox.Enabled = True
            End If

            ' Generic INI設定からのUIコントロールへ付加情報設定
            setUIToCFGFileData()
            ' setUIToCFGFileData runs first because it builds the PortType_Combo items. This call
            ' then picks the current port type from them, and it also overwrites the Z-origin
            ' radio checks that the CFG step may have set.
            setUIParamINIFileData()
            ' setUIDXFSettings reads cells of FavSettings row 0, so FavSettingsOpen is called
            ' before it.
            FavSettingsOpen()

            ''' *********************************************
            ''' DXF設定に対応１９
            ''' *********************************************
            setUIDXFSettings()

            Dim grid As DataGridView = FavSettings

            ' When bPlotOutWindow is True, every tab is removed and only the communication tab is
            ' added back.
            If bPlotOutWindow = True Then

                SSTab1.TabPages.Clear()
                SSTab1.Controls.Add(CommunicationSetting_TabPage)
                Page2_On()

            End If

            ' These click-to-select flags are reset for this showing, so a leftover flag cannot
            ' select text on the first click.
            bClickAllSelectFlag_HeightText = False
            bClickAllSelectFlag_WidthText = False
            bClickAllSelectFlag_DBBackupFolderText = False
            bClickAllSelectFlag_SamePointWidthText = False

            ' Setup画面が開いたときカーソルがテキストボックスの中にない場合は、選択状態にならない
            Me.ActiveControl = SSTab1
        End If
    End Sub
    'INIファイルから読んだ情報の画面への設定
    Private Sub setUIParamINIFileData()
        ' INI values are written straight into the text boxes, without unit conversion.
        ValidOutputAreaX_Text.Text = CStr(INIFileData.Plotter.UserWidth) '*** 幅のテキストボックスの設定
        ValidOutputAreaY_Text.Text = CStr(INIFileData.Plotter.UserHeight) '*** 高さのテキストボックスの設定

        '****************************************
        'Z軸原点設定
        If INIFileData.Plotter.ZPosSetMethod = 0 Then
            ' ZPosSetMethod 0 checks the felt-top option and 1 checks the media-top option, each
            ' with its matching picture. Any other value leaves the checks as setUIToCFGFileData
            ' set them.
            ZPosSetFeltTop0_RadioButton.Checked = True
            ZPosSetMediaTop0_RadioButton.Checked = False
            ZPosSetMethod_PictureBox.Image = My.Resources.SetupDialog_ZPosSetFeltTop0
        ElseIf INIFileData.Plotter.ZPosSetMethod = 1 Then
            ZPosSetFeltTop0_RadioButton.Checked = False
            ZPosSetMediaTop0_RadioButton.Checked = True
            ZPosSetMethod_PictureBox.Image = My.Resources.SetupDialog_ZPosSetMediaTop0
        End If
        '****************************************

        '*** 原点選択の設定
        '************************************
        If INIFileData.Plotter.Origin = 4 Then
            ' Origin value 4 selects the centre option. Every other value selects the
            ' plotter-origin option.
            OriginSelectPlotterOrigin_Radio.Checked = False
            OriginSelectCenter_Radio.Checked = True
        Else
            OriginSelectPlotterOrigin_Radio.Checked = True
            OriginSelectCenter_Radio.Checked = False
        End If
        '************************************


        If INIFileData.Communication.PortType = "Serial" Then
            ' The stored port type is a fixed word ("Serial", "USB" or "LAN"), while the combo
            ' shows the resource caption for it. An unknown value leaves the text empty.
            PortType_Combo.Text = My.Resources.str0701
        ElseIf INIFileData.Communication.PortType = "USB" Then
            PortType_Combo.Text = My.Resources.str0702
        ElseIf INIFileData.Communication.PortType = "LAN" Then
            PortType_Combo.Text = My.Resources.str0703
        Else
            PortType_Combo.Text = ""
        End If

        ' Setting Checked raises IPAddressCheckBox_CheckStateChanged only when the state actually
        ' changes. The If below therefore sets the text box's enabled state in every case.
        IPAddress_CheckBox.Checked = INIFileData.Communication.ComIPAddressFlag '' IPアドレスのチェックボックスの設定
        IPAddress_TextBox.Text = INIFileData.Communication.ComIPAddressName '' IPアドレスの設定

        If IPAddress_CheckBox.Checked = True Then                               '' IPアドレスのテキストボックスの設定
            IPAddress_TextBox.Enabled = True
        Else
            IPAddress_TextBox.Enabled = False
        End If

        ''▽ 通信ポートの対応用
        If PortType_Combo.Text <> "" Then
            ' This step is skipped when the port type was unknown and the combo text was left
            ' empty.
            SetCommunicationTab()
        End If

        '*** ボーレートの設定 ***
        Baudrate1200_Option.Checked = False
        ' Every option is cleared first. A baud rate, stop bit, data bit or parity value outside
        ' the listed cases then leaves no option of that group checked.
        Baudrate2400_Option.Checked = False
        Baudrate4800_Option.Checked = False
        Baudrate9600_Option.Checked = False
        Baudrate19200_Option.Checked = False
        Baudrate38400_Option.Checked = False

        Stopbit1_Option.Checked = False
        Stopbit15_Option.Checked = False
        Stopbit2_Option.Checked = False
        Databit7_Option.Checked = False
        Databit8_Option.Checked = False

        ParityNon_Option.Checked = False
        ParityOdd_Option.Checked = False
        ParityEven_Option.Checked = False

        ' Handshake is cleared here because the code below only ever sets it to True.
        Handshake_Check.Checked = False

        '*** ボーレートに応じてチェックを入れる（画面上のボーレート）　***
        If INIFileData.Communication.Baudrate = 1200 Then
            Baudrate1200_Option.Checked = True
        ElseIf INIFileData.Communication.Baudrate = 2400 Then
            Baudrate2400_Option.Checked = True
        ElseIf INIFileData.Communication.Baudrate = 4800 Then
            Baudrate4800_Option.Checked = True
        ElseIf INIFileData.Communication.Baudrate = 9600 Then
            Baudrate9600_Option.Checked = True
        ElseIf INIFileData.Communication.Baudrate = 19200 Then
            Baudrate19200_Option.Checked = True
        ElseIf INIFileData.Communication.Baudrate = 38400 Then
            Baudrate38400_Option.Checked = True
        End If

        '*** ストップビットに応じてチェックを入れる（画面上のストップビット）　***
        If INIFileData.Communication.StopBit = 0 Then
            ' StopBit codes map as 0 to one stop bit, 1 to one and a half, and 2 to two.
            Stopbit1_Option.Checked = True
        ElseIf INIFileData.Communication.StopBit = 1 Then
            Stopbit15_Option.Checked = True
        ElseIf INIFileData.Communication.StopBit = 2 Then
            Stopbit2_Option.Checked = True
        End If

        '*** DATABITに応じてチェックを入れる（画面上のDATABIT）　***
        If INIFileData.Communication.DataBit = 8 Then
            ' Checking a data-bit option raises its CheckedChanged handler: 8 bits calls
            ' ParityFalse, and 7 bits enables odd and even parity. Both happen before the parity
            ' option is checked below.
            Databit8_Option.Checked = True
        ElseIf INIFileData.Communication.DataBit = 7 Then
            Databit7_Option.Checked = True
        End If

        '*** パリティに応じてチェックを入れる（画面上のパリティ）　***
        If INIFileData.Communication.Parity = 0 Then  'PARITY_NONE
            ParityNon_Option.Checked = True
        ElseIf INIFileData.Communication.Parity = 1 Then  'PARITY_ODD
            ParityOdd_Option.Checked = True
        ElseIf INIFileData.Communication.Parity = 2 Then  'PARITY_EVEN
            ParityEven_Option.Checked = True
        End If

        '*** ハンドシェークチェックをいれる（画面上のハンドシェークチェック）　***
        If INIFileData.Communication.HandShake = True Then
            Handshake_Check.Checked = True
        End If

        '*** DB バックアップのチェックボックスの設定
        DBBackup_Check.Checked = INIFileData.Other.DBBackupFlag

        '*** DBのバックアップ先の設定
        DBBackupFolder_Text.Text = INIFileData.Other.DBBackupFolder


        '-----------------------------------------------------------------------------------------------


        If DBBackup_Check.Checked Then
            'ONのとき
            DBBackupFolder_Label.Enabled = True
            ' The backup folder can be edited only while backup is switched on.
            DBBackupFolder_Text.Enabled = True
        Else
            'OFFのとき
            DBBackupFolder_Label.Enabled = False
            DBBackupFolder_Text.Enabled = False
        End If

        ' The stored value is scaled by 1000 for display, so a stored 0.05 shows as "50".
        ' MakeLineDis below uses the same scaling, while MakeLineDeg is shown unscaled.
        SamePointWidth_Text.Text = CStr(INIFileData.Other.SamePointWidth * 1000.0!)

        '画面設定 MakeLineDis
        MakeLineDis_Text.Text = CStr(INIFileData.Other.MakeLineDis * 1000.0!)


        'ライン-オフセット斜め角度
        MakeLineDeg_Text.Text = CStr(INIFileData.Other.MakeLineDeg)
        'メニューアイコンの大きさ選択
        If INIFileData.Other.MenuIconSize = 0 Then
            ' MenuIconSize 0 selects small icons and 1 selects large. Any other value leaves both
            ' options as they were.
            MenuIcon_small.Checked = True
            MenuIcon_Large.Checked = False
        ElseIf INIFileData.Other.MenuIconSize = 1 Then
            MenuIcon_small.Checked = False
            MenuIcon_Large.Checked = True
        End If
    End Sub
    'Generic CFGファイル値からのUIコントロールへの代入
    Private Sub setUIToCFGFileData()
        ' bEnable becomes True if any of the first NumberOfTool tools has ZPosSet. The Z-origin
        ' controls are then enabled; otherwise they are disabled.
        Dim i As Integer
        Dim bEnable As Boolean
        bEnable = False
        For i = 0 To CFGFileData.Tool.NumberOfTool - 1
            If CFGFileData.Tool.ToolData(i).ZPosSet = True Then
                bEnable = True
                Exit For
            End If
        Next

        If bEnable = True Then
            ZPosSetMethod_Frame.Enabled = True
            ZPosSetMediaTop0_RadioButton.Enabled = True
            ZPosSetFeltTop0_RadioButton.Enabled = True
            ZPosSetMethod_PictureBox.Enabled = True
        Else
            ZPosSetMethod_Frame.Enabled = False
            ZPosSetMediaTop0_RadioButton.Enabled = False
            ZPosSetFeltTop0_RadioButton.Enabled = False
            ZPosSetMethod_PictureBox.Enabled = False
        End If

        ' Zcommand forces the felt-top choice and disables the Z-origin controls, whatever the
        ' tools allow.
        If CFGFileData.Config.Zcommand = True Then
            ZPosSetFeltTop0_RadioButton.Checked = True
            ZPosSetMediaTop0_RadioButton.Checked = False
            ZPosSetMethod_Frame.Enabled = False
            ZPosSetMediaTop0_RadioButton.Enabled = False
            ZPosSetFeltTop0_RadioButton.Enabled = False
            ZPosSetMethod_PictureBox.Enabled = False
        End If

        '*** 原点選択 文字列設定
        If CFGFileData.Config.Origin = 0 Then
            ' Origin codes 0 to 3 each give the plotter-origin option its own caption. Other codes
            ' keep the caption set in Setup_Load.
            OriginSelectPlotterOrigin_Radio.Text = My.Resources.str0595
        ElseIf CFGFileData.Config.Origin = 1 Then
            OriginSelectPlotterOrigin_Radio.Text = My.Resources.str0304
        ElseIf CFGFileData.Config.Origin = 2 Then
            OriginSelectPlotterOrigin_Radio.Text = My.Resources.str0302
        ElseIf CFGFileData.Config.Origin = 3 Then
            OriginSelectPlotterOrigin_Radio.Text = My.Resources.str0303
        End If


        ' When the configuration does not allow origin selection, the whole origin group is
        ' hidden.
        If CFGFileData.Config.OriginSelect = False Then
            OriginSelect_Frame.Visible = False
            OriginSelectPlotterOrigin_Radio.Visible = False
            OriginSelectCenter_Radio.Visible = False
        Else
            OriginSelect_Frame.Visible = True
            OriginSelectPlotterOrigin_Radio.Visible = True
            OriginSelectCenter_Radio.Visible = True
        End If

        '***************************************
        'シリアル通信・USB通信・NW通信機能をCFG利用
        '***************************************
        PortType_Combo.Items.Clear()
        ' Only the link types that the configuration enables are offered. If none is enabled, the
        ' serial caption is added, so the list is never empty.
        If CFGFileData.Config.SerialCommunication = True Then
            PortType_Combo.Items.Add(My.Resources.str0701)
        End If
        If CFGFileData.Config.USBCommunication = True Then
            PortType_Combo.Items.Add(My.Resources.str0702)
        End If
        If CFGFileData.Config.EthernetCommunication = True Then
            PortType_Combo.Items.Add(My.Resources.str0703)
        End If
        If PortType_Combo.Items.Count = 0 Then
            PortType_Combo.Items.Add(My.Resources.str0701)
        End If
    End Sub

    'DXF設定の画面への設定
    Private Sub setUIDXFSettings()

        ' DXFSettings_ComboboxLoad clears and refills all eight combos on each call. The outcome
        ' is therefore decided by the second call.
        Call DXFSettings_ComboboxLoad()

        ' A False result means CondSet.grdCutConditionName is Nothing. The combos then hold only
        ' their two fixed entries, and nothing is copied from FavSettings.
        If DXFSettings_ComboboxLoad() = False Then
            Exit Sub
        End If

        ' Columns 0 to 7 of FavSettings row 0 hold cut-condition IDs, one for each colour combo.
        ' DXFSettingComboboxIndex turns each ID into a combo position.
        ComboBox_Black.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(0, 0).Value)
        ComboBox_Red.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(1, 0).Value)
        ComboBox_Yellow.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(2, 0).Value)
        ComboBox_Green.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(3, 0).Value)
        ComboBox_Cyan.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(4, 0).Value)
        ComboBox_Blue.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(5, 0).Value)
        ComboBox_Magenta.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(6, 0).Value)
        ComboBox_userColor.SelectedIndex = DXFSettingComboboxIndex(FavSettings.Item(7, 0).Value)

        ' Columns 8 to 15 hold one Boolean for each colour. Option Strict Off lets the cell values
        ' convert implicitly.
        CheckBox_Black.Checked = FavSettings.Item(8, 0).Value
        CheckBox_Red.Checked = FavSettings.Item(9, 0).Value
        CheckBox_Yellow.Checked = FavSettings.Item(10, 0).Value
        CheckBox_Green.Checked = FavSettings.Item(11, 0).Value
        CheckBox_Cyan.Checked = FavSettings.Item(12, 0).Value
        CheckBox_Blue.Checked = FavSettings.Item(13, 0).Value
        CheckBox_Magenta.Checked = FavSettings.Item(14, 0).Value
        CheckBox_userColor.Checked = FavSettings.Item(15, 0).Value

        ' Columns 16, 17 and 19 hold OLE colour values, which are turned into Color for the
        ' swatches. Columns 18 and 20 hold the divide flags.
        PictureBox_userColor.BackColor = ColorTranslator.FromOle(FavSettings.Item(16, 0).Value)
        PictureBox_TextLayerColor.BackColor = ColorTranslator.FromOle(FavSettings.Item(17, 0).Value)
        CheckBox_TextDivide.Checked = FavSettings.Item(18, 0).Value
        PictureBox_DimLayerColor.BackColor = ColorTranslator.FromOle(FavSettings.Item(19, 0).Value)
        CheckBox_DimentionDivide.Checked = FavSettings.Item(20, 0).Value

        ' The comment settings come from INIFileData, not from FavSettings. The speed is converted
        ' with CondSet.ChangeSpeedUnit_mmToPlotterUnit before it is shown.
        PictureBox_CommentColor.BackColor = ColorTranslator.FromOle(INIFileData.Other.CommentLayerColor)
        TextBox_CommentPress.Text = INIFileData.Other.CommentPress
        TextBox_CommentSpeed.Text = CondSet.ChangeSpeedUnit_mmToPlotterUnit(INIFileData.Other.CommentSpeed)
        ' Pressure and speed can be edited only when comments are plotted with the pen.
        If INIFileData.Other.CommentOutput = False Then
            RadioButton_CommentNonPlot.Checked = True
            RadioButton_CommentPen.Checked = False
            TextBox_CommentPress.Enabled = False
            TextBox_CommentSpeed.Enabled = False
        Else
            RadioButton_CommentNonPlot.Checked = False
            RadioButton_CommentPen.Checked = True
            TextBox_CommentPress.Enabled = True
            TextBox_CommentSpeed.Enabled = True
        End If
    End Sub

    '   カットコンディションテーブル内のインデックスを引数として、指定のコンボボックスの何番目に該当するか返す
    Private Function DXFSettingComboboxIndex(ByVal inputID As Short) As Short

        ' The combo layout is: index 0 is the blank entry, index 1 is the fixed second entry, and
        ' condition names start at index 2. ID -1 maps to 1, and ID 0 maps to 0.
        Dim returnIndex As Short
        Dim m As Integer

        returnIndex = 0
        Dim conditionName As String
        conditionName = CondSet.getCutConditionNameFromID(inputID)

        ' An ID whose name cannot be found is treated as 0, the blank entry. The -1 case applies
        ' only when the name lookup returns a name for -1.
        If conditionName = "" Then
            '   値無しを０扱いにする
            inputID = 0

        End If

        Select Case inputID
            '       画面で表示するときは、ID=>indexの例外処理を行う
            Case -1
                returnIndex = 1

            Case 0
                returnIndex = 0

            Case Else
                'そのほかの場合のコンボボックスのインデックス番号を取得する
                For m = 0 To CondSet.grdCutConditionName.Rows.Count - 1
                    ' A match at grid row m returns m + 2; for example, a name in row 3 gives
                    ' combo index 5. This lines up with the combo only while no blank-named row
                    ' comes before m, because blank names are skipped when the combos are filled.
                    ' The loop does not stop at the first match, so the last matching row wins.
                    If CondSet.grdCutConditionName.Item(CondSet.grdCutConditionName_CutConditionName_Column.Index, m).Value = conditionName Then
                        returnIndex = m + 2
                    End If
                Next
        End Select

        DXFSettingComboboxIndex = returnIndex

    End Function

    Private Function DXFSettings_ComboboxLoad() As Boolean

        ' The result stays False unless the cut-condition grid exists. The blank entry and the
        ' fixed second entry are added to each combo before that check, so a False result still
        ' leaves those two entries in place.
        DXFSettings_ComboboxLoad = False

        ComboBox_Black.Items.Clear()
        ComboBox_Red.Items.Clear()
        ComboBox_Yellow.Items.Clear()
        ComboBox_Green.Items.Clear()
        ComboBox_Cyan.Items.Clear()
        ComboBox_Blue.Items.Clear()
        ComboBox_Magenta.Items.Clear()
        ComboBox_userColor.Items.Clear()

        ComboBox_Black.Items.Add("")
        ComboBox_Red.Items.Add("")
        ComboBox_Yellow.Items.Add("")
        ComboBox_Green.Items.Add("")
        ComboBox_Cyan.Items.Add("")
        ComboBox_Blue.Items.Add("")
        ComboBox_Magenta.Items.Add("")
        ComboBox_userColor.Items.Add("")

        ComboBox_Black.Items.Add("トンボ")
        ComboBox_Red.Items.Add("トンボ")
        ComboBox_Yellow.Items.Add("トンボ")
        ComboBox_Green.Items.Add("トンボ")
        ComboBox_Cyan.Items.Add("トンボ")
        ComboBox_Blue.Items.Add("トンボ")
        ComboBox_Magenta.Items.Add("トンボ")
        ComboBox_userColor.Items.Add("トンボ")

        Dim i As Integer
        Dim str As String

        If CondSet.grdCutConditionName Is Nothing Then
            Exit Function
        End If

        For i = 0 To CondSet.grdCutConditionName.Rows.Count - 1

            ' Rows with an empty name are left out of every combo.
            str = CondSet.grdCutConditionName.Item(CondSet.grdCutConditionName_CutConditionName_Column.Index, i).Value

            If str <> "" Then
                ComboBox_Black.Items.Add(str)
                ComboBox_Red.Items.Add(str)
                ComboBox_Yellow.Items.Add(str)
                ComboBox_Green.Items.Add(str)
                ComboBox_Cyan.Items.Add(str)
                ComboBox_Blue.Items.Add(str)
                ComboBox_Magenta.Items.Add(str)
                ComboBox_userColor.Items.Add(str)
            End If

        Next i

        DXFSettings_ComboboxLoad = True

    End Function

#End Region

#Region " Private Events "
    Private Sub heighttext_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ValidOutputAreaY_Text.Enter
        ' A mouse button held down means focus came from a click. Selection is then deferred to
        ' the MouseDown handler through the flag. Focus from the keyboard selects all text at
        ' once.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_HeightText = True
        Else
            ValidOutputAreaY_Text.SelectAll()
        End If
    End Sub

    Private Sub HeightText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ValidOutputAreaY_Text.MouseDown
        ' The flag makes the select-all happen once, for the click that gave focus. Later clicks
        ' place the caret normally.
        If bClickAllSelectFlag_HeightText = True Then
            ValidOutputAreaY_Text.SelectAll()
            bClickAllSelectFlag_HeightText = False
        End If
    End Sub

    Private Sub IPAddressCheckBox_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles IPAddress_CheckBox.CheckStateChanged
        '** Ｉ．Ｐのチェックボックスをクリックした時
        If IPAddress_CheckBox.CheckState = CheckState.Checked Then
            '*** チェックが入っているとき
            IPAddress_TextBox.Enabled = True
        Else
            '*** チェックが入っていないとき
            IPAddress_TextBox.Enabled = False
        End If
    End Sub

    Private Sub Option6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Databit7_Option.CheckedChanged
        ' Only checking 7 data bits does anything here. Odd and even parity are disabled again
        ' only through the 8-bit handler.
        If eventSender.Checked Then
            ParityOdd_Option.Enabled = True
            ParityEven_Option.Enabled = True
        End If
    End Sub

    Private Sub Option7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Databit8_Option.CheckedChanged
        If eventSender.Checked Then
            ' The sender is accessed late-bound, which Option Strict Off allows.
            Call ParityFalse()
        End If
    End Sub

    Private Sub SamePointWidthText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SamePointWidth_Text.Enter
        ' The same deferred select-all scheme as the height box is used here, with its own flag.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_SamePointWidthText = True
        Else
            SamePointWidth_Text.SelectAll()
        End If
    End Sub

    Private Sub SamePointWidthText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SamePointWidth_Text.MouseDown
        If bClickAllSelectFlag_SamePointWidthText = True Then
            SamePointWidth_Text.SelectAll()
            bClickAllSelectFlag_SamePointWidthText = False
        End If
    End Sub

    Private Sub MakeLineDisText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MakeLineDis_Text.Enter
        ' The same deferred select-all scheme is used here. This flag is not among those reset in
        ' Setup_Load.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MakeLineDisText = True
        Else
            MakeLineDis_Text.SelectAll()
        End If
    End Sub

    Private Sub MakeLineDisText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MakeLineDis_Text.MouseDown
        If bClickAllSelectFlag_MakeLineDisText = True Then
            MakeLineDis_Text.SelectAll()
            bClickAllSelectFlag_MakeLineDisText = False
        End If
    End Sub

    Private Sub MakeLineDegText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MakeLineDeg_Text.Enter
        ' The same deferred select-all scheme is used here, with its own flag, which Setup_Load
        ' also does not reset.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MakeLineDegText = True
        Else
            MakeLineDeg_Text.SelectAll()
        End If
    End Sub

    Private Sub MakeLineDegText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MakeLineDeg_Text.MouseDown
        If bClickAllSelectFlag_MakeLineDegText = True Then
            MakeLineDeg_Text.SelectAll()
            bClickAllSelectFlag_MakeLineDegText = False
        End If
    End Sub

    Private Sub ToolSetBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolSet_Button.Click
        ' ShowDialog blocks until Tool Settings is closed. Close is called only after that.
        ToolSettingDialog.ShowDialog()
        ToolSettingDialog.Close()
    End Sub

    Private Sub UseBlower_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
#End Region
End Class
