' Loads a machine's .CFG settings file from the application's machine-config folder into the
' shared CFGFileData structure, working through the Config section, then Tool, then Command. Every
' key is fetched through INICFGReadWrapper, and a scalar field is overwritten only when its key is
' found, so keys missing from the file leave whatever CFGFileData already held. Comma-separated
' values are split by GetToken into one reused string buffer and converted by position. Several
' reads depend on earlier ones: counts such as ArcThetaNum, MachineInfoUnit_Num, NumberOfUnit,
' NumberOfTool and NumberOfUnitKind must be read before the arrays and numbered keys they size. A
' malformed number or boolean raises the parse exception out of the method, after every field read
' before it has already been updated.
Partial Module M_main
    ''' <summary>
    ''' MachineName is the base name of the file, without the .CFG extension. Results go into
    ''' CFGFileData rather than a return value. The only failure reported to the user is the message
    ''' box shown when the Model key cannot be read.
    ''' </summary>
    Public Sub CFGFileRead(ByVal MachineName As String)
        Dim FilePath As String
        Dim ParamStr As String
        Dim bln As Boolean
        Dim FlagString As String
        Dim i As Integer
        Dim j As Integer

        ' Scratch buffer that GetToken fills for every comma-separated value below. The same array
        ' is reused for each key, and the code reads fields from it by index: AryStr(0) is the
        ' first comma-separated field, AryStr(1) the second, and so on.
        Dim AryStr(50) As String
        Dim Num As Integer

        ' ToolNumFlag records whether NumberOfTool was actually present in this file, and it gates
        ' the per-tool section further down.
        Dim ToolNameFlag As Boolean
        Dim ToolNumFlag As Boolean

        ' Starts the token buffer with empty strings before the first GetToken call. The loop
        ' reuses j, which is later passed to GetToken on every split.
        For j = 0 To 50 - 1
            AryStr(j) = ""
        Next

        ToolNameFlag = False
        ToolNumFlag = False

        ' An empty machine name returns before any path is built or any field is touched, so
        ' CFGFileData keeps its previous contents.
        If MachineName = "" Then
            Exit Sub
        End If 'End If 'If MachineName = "" Then

        ' Example: with MachineName "M100" the path becomes the application directory, then the
        ' MACHINE_CFG_FOLDER_NAME folder, then "M100.CFG", joined with backslashes.
        FilePath = My.Application.Info.DirectoryPath & "\" & MACHINE_CFG_FOLDER_NAME & "\" & MachineName & ".CFG"

        ParamStr = ""
        ' Model is read first and also serves as the test that the file can be read at all. Any
        ' later key may be absent without stopping the load.
        bln = INICFGReadWrapper(FilePath, "Config", "Model", ParamStr)
        ' If Model cannot be read, the method shows the resource message and exits before any
        ' CFGFileData field is assigned, not even ModelName.
        If bln = False Then
            '【ファイルは存在しない】
            MsgBox(My.Resources.str1290)
            Exit Sub
        End If 'If bln = False Then
        '【ファイルは存在する】

        'Modelの読込み
        CFGFileData.Config.ModelName = ParamStr
        'Seriesの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "SeriesName", ParamStr)
        ' Every optional key from here on follows the same pattern. The field changes only when
        ' the read returns True, so a missing key keeps the value from an earlier load or from
        ' initialisation.
        If bln Then
            CFGFileData.Config.SeriesName = ParamStr
        End If 'If bln Then
        'Pichの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "Pich", ParamStr)
        If bln Then
            ' The key is spelled "Pich" in the file, and the value goes to OutputPich.
            ' Single.Parse uses the current culture's number format, so the decimal separator in
            ' the file must match it. For example, "0.025" parses as expected only where "." is
            ' the decimal separator.
            CFGFileData.Config.OutputPich = Single.Parse(ParamStr)
        End If 'If bln Then
        'CommandTypeの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "CommandType", ParamStr)
        If bln Then
            CFGFileData.Config.CommandType = ParamStr
        End If 'If bln Then
        'MachineTypeの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "MachineType", ParamStr)
        If bln Then
            ' Short.Parse accepts only whole numbers from -32768 to 32767. Text such as "1.0"
            ' raises FormatException, and a value out of range raises OverflowException. Neither
            ' exception is caught here.
            CFGFileData.Config.MachineType = Short.Parse(ParamStr)
        End If 'If bln Then
        'Originの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "Origin", ParamStr)
        If bln Then
            CFGFileData.Config.Origin = Short.Parse(ParamStr)
        End If 'If bln Then
        'UnitStationの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "UnitStation", ParamStr)
        If bln Then
            CFGFileData.Config.UnitStation = Short.Parse(ParamStr)
        End If 'If bln Then
        'デフォルトのボーレートの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DefaultBaudrate", ParamStr)
        If bln Then
            ' The baud rate is parsed as Integer, because values such as 115200 exceed the Short
            ' range that the neighbouring settings use.
            CFGFileData.Config.DefaultBaudrate = Integer.Parse(ParamStr)
        End If 'If bln Then
        'デフォルトのデータビット数の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DefaultDatabit", ParamStr)
        If bln Then
            ' The data bit count is parsed as Byte, so only whole numbers from 0 to 255 are
            ' accepted.
            CFGFileData.Config.DefaultDatabit = Byte.Parse(ParamStr)
        End If 'If bln Then
        'デフォルトのストップビットの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DefaultStopbit", ParamStr)
        If bln Then
            CFGFileData.Config.DefaultStopbit = Short.Parse(ParamStr)
        End If 'If bln Then
        'デフォルトのパリティの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DefaultParity", ParamStr)
        If bln Then
            CFGFileData.Config.DefaultParity = Short.Parse(ParamStr)
        End If 'If bln Then
        'デフォルトのハンドシェイクの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DefaultHandshake", ParamStr)
        If bln Then
            ' Boolean.Parse accepts "True" or "False" in any letter case, with surrounding white
            ' space allowed. Anything else, including "1", "0", "Yes" or "No", throws
            ' FormatException for this key.
            CFGFileData.Config.DefaultHandshake = Boolean.Parse(ParamStr)
        End If 'If bln Then
        'Widthの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "Width", ParamStr)
        If bln Then
            CFGFileData.Config.Width = Single.Parse(ParamStr)
        End If 'If bln Then
        'Heightの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "Height", ParamStr)
        If bln Then
            CFGFileData.Config.Height = Single.Parse(ParamStr)
        End If 'If bln Then
        'SpeedUnitの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "SpeedUnit", ParamStr)
        If bln Then
            CFGFileData.Config.SpeedUnit = ParamStr
        End If 'If bln Then
        'ArcThetaNumの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "ArcThetaNum", ParamStr)
        If bln Then
            ' ArcThetaNum has to be read before the DegRate keys, because only its value decides
            ' whether DegRate7 is read further down.
            CFGFileData.Config.ArcThetaNum = Short.Parse(ParamStr)
        End If 'If bln Then
        'ArcThetaの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "ArcTheta", ParamStr)
        If bln Then
            '2018.06.07 SY771 START
            If ParamStr = "Yes" Then
                CFGFileData.Config.ArcTheta = True
            ElseIf ParamStr = "No" Then
                CFGFileData.Config.ArcTheta = False
            Else
                CFGFileData.Config.ArcTheta = Boolean.Parse(ParamStr)
            End If
            '2018.06.07 SY771 End
        End If 'If bln Then
        'DegRate1の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DegRate1", ParamStr)
        If bln Then
            ' FlagString is reused as the delimiter passed to GetToken. Later in the method it
            ' also holds generated key names, so it must be reassigned before each use.
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            ' Each DegRate value is a "min,max" pair that goes to the same array index for both
            ' bounds. For example, "10,45" for DegRate1 gives ArcThetaMin(0)=10 and
            ' ArcThetaMax(0)=45. DegRateN always fills index N-1.
            CFGFileData.Config.ArcThetaMin(0) = Single.Parse(AryStr(0))
            CFGFileData.Config.ArcThetaMax(0) = Single.Parse(AryStr(1))
        End If 'If bln Then
        'DegRate2の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DegRate2", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Config.ArcThetaMin(1) = Single.Parse(AryStr(0))
            CFGFileData.Config.ArcThetaMax(1) = Single.Parse(AryStr(1))
        End If 'If bln Then
        'DegRate3の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DegRate3", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Config.ArcThetaMin(2) = Single.Parse(AryStr(0))
            CFGFileData.Config.ArcThetaMax(2) = Single.Parse(AryStr(1))
        End If 'If bln Then
        'DegRate4の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DegRate4", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Config.ArcThetaMin(3) = Single.Parse(AryStr(0))
            CFGFileData.Config.ArcThetaMax(3) = Single.Parse(AryStr(1))
        End If 'If bln Then
        'DegRate5の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DegRate5", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Config.ArcThetaMin(4) = Single.Parse(AryStr(0))
            CFGFileData.Config.ArcThetaMax(4) = Single.Parse(AryStr(1))
        End If 'If bln Then
        'DegRate6の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DegRate6", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Config.ArcThetaMin(5) = Single.Parse(AryStr(0))
            CFGFileData.Config.ArcThetaMax(5) = Single.Parse(AryStr(1))
        End If 'If bln Then
        'ArcThetaNum=7（角度6分割）用の読込み
        If (CFGFileData.Config.ArcThetaNum = 7) Then
            'DegRate7の読込み
            bln = INICFGReadWrapper(FilePath, "Config", "DegRate7", ParamStr)
            ' Runs only when ArcThetaNum is exactly 7. For any other count, index 6 of the min/max
            ' arrays is left untouched, even if the file contains DegRate7.
            If bln Then
                FlagString = ","
                Call GetToken(ParamStr, FlagString, AryStr, j)
                CFGFileData.Config.ArcThetaMin(6) = Single.Parse(AryStr(0))
                CFGFileData.Config.ArcThetaMax(6) = Single.Parse(AryStr(1))
            End If 'If bln Then
        End If '  If (CFGFileData.Config.ArcThetaNum = 7) Then

        '【追記 06/11/16】 StartingPressureの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "StartingPressure", ParamStr)
        If bln Then
            CFGFileData.Config.StartingPressure = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 07/03/08】 StartingPressureMaxの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "StartingPressureMax", ParamStr)
        If bln Then
            ' StartingPressureMax is a Single parsed with the current culture. It is read whether
            ' or not StartingPressure is True.
            CFGFileData.Config.StartingPressureMax = Single.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        'OriginSelectの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "OriginSelect", ParamStr)
        If bln Then
            '2018.06.07 SY771 START
            If ParamStr = "Yes" Then
                CFGFileData.Config.OriginSelect = True
            ElseIf ParamStr = "No" Then
                CFGFileData.Config.OriginSelect = False
            Else
                CFGFileData.Config.OriginSelect = Boolean.Parse(ParamStr)
            End If
            '2018.06.07 SY771 End
        End If 'If bln Then

        'DetectTomboの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "DetectTombo", ParamStr)
        If bln Then
            ' The tombo-related flags that follow (DetectTombo, ReverseCut, SquareTombo, OutTombo,
            ' InTombo, FreeTombo, TomboCopyOffset) all need plain Boolean.Parse text, not Yes/No.
            CFGFileData.Config.DetectTombo = Boolean.Parse(ParamStr)
        End If 'If bln Then

        '【追記 04/11/18】 ConfigureReverseCutの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "ReverseCut", ParamStr)
        If bln Then
            CFGFileData.Config.ReverseCut = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 04/11/04】 SquareTomboの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "SquareTombo", ParamStr)
        If bln Then
            CFGFileData.Config.SquareTombo = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        'OutTomboの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "OutTombo", ParamStr)
        If bln Then
            CFGFileData.Config.OutTombo = Boolean.Parse(ParamStr)
        End If 'If bln Then

        'InTomboの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "InTombo", ParamStr)
        If bln Then
            CFGFileData.Config.InTombo = Boolean.Parse(ParamStr)
        End If 'If bln Then

        'FreeTomboの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "FreeTombo", ParamStr)
        If bln Then
            CFGFileData.Config.FreeTombo = Boolean.Parse(ParamStr)
        End If 'If bln Then

        '【追記 06/01/15】 TomboCopyOffsetの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "TomboCopyOffset", ParamStr)
        If bln Then
            CFGFileData.Config.TomboCopyOffset = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        'CameraOptionの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "CameraOption", ParamStr)
        If bln Then
            CFGFileData.Config.CameraOption = Boolean.Parse(ParamStr)
        End If 'If bln Then

        'OutputAreaの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "OutputArea", ParamStr)
        If bln Then
            '2018.06.07 SY771 START
            If ParamStr = "Yes" Then
                ' This uses the same "Yes"/"No" handling as ArcTheta and OriginSelect.
                CFGFileData.Config.OutputArea = True
            ElseIf ParamStr = "No" Then
                CFGFileData.Config.OutputArea = False
            Else
                CFGFileData.Config.OutputArea = Boolean.Parse(ParamStr)
            End If
            '2018.06.07 SY771 End
        End If 'If bln Then

        'Millingの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "Milling", ParamStr)
        If bln Then
            '2018.06.07 SY771 START
            If ParamStr = "Yes" Then
                ' This uses the same "Yes"/"No" handling as ArcTheta, OriginSelect and OutputArea.
                CFGFileData.Config.Milling = True
            ElseIf ParamStr = "No" Then
                CFGFileData.Config.Milling = False
            Else
                CFGFileData.Config.Milling = Boolean.Parse(ParamStr)
            End If
            '2018.06.07 SY771 End
        End If 'If bln Then

        'SY801(LiveCamera Project) START
        'SerialCommunicationの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "SerialCommunication", ParamStr)
        If bln Then
            ' The three communication flags are read on their own. Nothing here checks that only
            ' one of them is True.
            CFGFileData.Config.SerialCommunication = Boolean.Parse(ParamStr)
        End If
        'USBCommunicationの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "USBCommunication", ParamStr)
        If bln Then
            CFGFileData.Config.USBCommunication = Boolean.Parse(ParamStr)
        End If
        'EthernetCommunicationの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "EthernetCommunication", ParamStr)
        If bln Then
            CFGFileData.Config.EthernetCommunication = Boolean.Parse(ParamStr)
        End If
        'PortNumberの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "PortNumber", ParamStr)
        If bln Then
            ' PortNumber is parsed as Integer, so values above 32767 are accepted.
            CFGFileData.Config.PortNumber = Integer.Parse(ParamStr)
        End If
        'SY801 End

        'VCutの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "VCut", ParamStr)
        If bln Then
            CFGFileData.Config.VCut = Boolean.Parse(ParamStr)
        End If 'If bln Then

        'Scalingの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "Scaling", ParamStr)
        If bln Then
            CFGFileData.Config.Scaling = Boolean.Parse(ParamStr)
        End If 'If bln Then

        'StatusGetの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "StatusGet", ParamStr)
        If bln Then
            CFGFileData.Config.StatusGet = Boolean.Parse(ParamStr)
        End If 'If bln Then

        '【追記 05/03/14】 ToolInfoGetの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "ToolInfoGet", ParamStr)
        If bln Then
            ' ToolInfoGet is stored as a Short but is used below as an on/off switch.
            CFGFileData.Config.ToolInfoGet = Short.Parse(ParamStr)
        End If 'If bln Then

        'MachineInfoUnit_Numの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "MachineInfoUnit_Num", ParamStr)
        If bln Then
            CFGFileData.Config.MachineInfoUnitNum = Short.Parse(ParamStr)
        End If 'If bln Then

        ' A Short in an If condition counts as True when it is nonzero. The unit-name keys are
        ' read only when both ToolInfoGet and MachineInfoUnitNum are nonzero, using values from
        ' this file or left over from earlier.
        If CFGFileData.Config.ToolInfoGet Then
            If CFGFileData.Config.MachineInfoUnitNum Then
                ' ReDim without Preserve replaces the array, so the unit names from any earlier
                ' load are discarded. Example: MachineInfoUnit_Num=3 gives indices 0 to 2.
                ReDim CFGFileData.Config.MachineInfoUnitName(CFGFileData.Config.MachineInfoUnitNum - 1)
                For i = 0 To CFGFileData.Config.MachineInfoUnitNum - 1
                    ' Builds 1-based key names from the 0-based index. With i=0 the key is
                    ' "MachineInfoUnit1_Name", which goes into MachineInfoUnitName(0).
                    FlagString = "MachineInfoUnit" & (i + 1).ToString & "_Name"
                    'MachineInfoUnit_Nameの読込み
                    bln = INICFGReadWrapper(FilePath, "Config", FlagString, ParamStr)
                    If bln Then
                        ' Unit names are stored as Short codes, so the file value must be a whole
                        ' number, not text.
                        CFGFileData.Config.MachineInfoUnitName(i) = Short.Parse(ParamStr)
                    End If 'If bln Then
                Next 'Next i
            End If '   If CFGFileData.Config.MachineInfoUnitNum Then
        End If ' If CFGFileData.Config.ToolInfoGet Then
        '【追記ここまで】

        '【追記 05/02/25】 WorkThicknessSetの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "WorkThicknessSet", ParamStr)
        If bln Then
            CFGFileData.Config.WorkThicknessSet = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        'WorkThicknessGetの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "WorkThicknessGet", ParamStr)
        If bln Then
            CFGFileData.Config.WorkThicknessGet = Short.Parse(ParamStr)
        End If 'If bln Then

        'WorkThicknessパラメータの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "WorkThicknessParam", ParamStr)
        If bln Then
            FlagString = ","
            ' WorkThicknessParam holds four fields in fixed order: max, min, default, decimal
            ' places. For example, "10,0.1,1,1" gives Max 10, Min 0.1, Default 1 and DecimalPoint
            ' 1.
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Config.WorkThicknessParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Config.WorkThicknessParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Config.WorkThicknessParam.DefaultParam = Single.Parse(AryStr(2))
            ' DecimalPoint is parsed as Single first and then converted with CShort. That means
            ' "2" and "2.0" both give 2. CShort rounds a value halfway between two whole numbers
            ' to the even one, so "2.5" gives 2.
            CFGFileData.Config.WorkThicknessParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then

        'UnitKindGetの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "UnitKindGet", ParamStr)
        If bln Then
            CFGFileData.Config.UnitKindGet = Short.Parse(ParamStr)
        End If 'If bln Then

        '【追記 06/01/22】 ToggleCutの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "ToggleCut", ParamStr)
        If bln Then
            CFGFileData.Config.ToggleCut = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 09/05/11】 Trace出力の読込み
        bln = INICFGReadWrapper(FilePath, "Config", "TraceOutput", ParamStr)
        If bln Then
            CFGFileData.Config.TraceOutput = Boolean.Parse(ParamStr)
        End If 'If bln Then

        'TraceUnitIDの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "TraceUnitID", ParamStr)
        If bln Then
            CFGFileData.Config.TraceUnitID = Short.Parse(ParamStr)
        End If 'If bln Then

        'TraceSPIDの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "TraceSPID", ParamStr)
        If bln Then
            CFGFileData.Config.TraceSPID = Short.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 07/06/06】 Fluteの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "FluteEnable", ParamStr)
        If bln Then
            CFGFileData.Config.FluteEnable = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 08/02/22】 FluteDegの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "FluteDegParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            ' This uses the same four-field max,min,default,decimal layout and conversion as
            ' WorkThicknessParam.
            CFGFileData.Config.FluteDegParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Config.FluteDegParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Config.FluteDegParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Config.FluteDegParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        '【追記ここまで】

        '【追記 08/02/22】 FluteMinLineの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "FluteMinLine", ParamStr)
        If bln Then
            CFGFileData.Config.FluteMinLine = Short.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 10/07/13】 Zcommandの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "Zcommand", ParamStr)
        If bln Then
            CFGFileData.Config.Zcommand = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 2014/2/10】 ArcCutEnableの読込み
        bln = INICFGReadWrapper(FilePath, "Config", "ArcCutEnable", ParamStr)
        If bln Then
            CFGFileData.Config.ArcCutEnable = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 04/06/25】 UnitSelectの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "UnitSelect", ParamStr)
        If bln Then
            ' The Tool section begins here. The three selection flags are plain Boolean.Parse
            ' values.
            CFGFileData.Tool.UnitSelect = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 04/08/19】 ToolNameSelectの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "ToolNameSelect", ParamStr)
        If bln Then
            CFGFileData.Tool.ToolNameSelect = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        '【追記 04/11/18】 ToolNumberSelectの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "ToolNumberSelect", ParamStr)
        If bln Then
            CFGFileData.Tool.ToolNumberSelect = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        'NumberOfUnitの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "NumberOfUnit", ParamStr)
        If bln Then
            ' NumberOfUnit is read before NumberOfUnitKind and the unit arrays because both depend
            ' on it. If the key is missing, the previous value remains and still steers the blocks
            ' below.
            CFGFileData.Tool.NumberOfUnit = Short.Parse(ParamStr)
            ToolNameFlag = True
        End If 'If bln Then

        ' NumberOfUnitKind is read only for machines with more than one unit. Otherwise it keeps
        ' whatever value it had before this call, and that value still decides whether the
        ' UnitKind block further down runs.
        If CFGFileData.Tool.NumberOfUnit > 1 Then '項目制定の為、追加
            'NumberOfUnitKindの読込み
            bln = INICFGReadWrapper(FilePath, "Tool", "NumberOfUnitKind", ParamStr)
            If bln Then
                CFGFileData.Tool.NumberOfUnitKind = Short.Parse(ParamStr)
                ToolNameFlag = True
            End If 'If bln Then

        End If

        'NumberOfToolの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "NumberOfTool", ParamStr)
        If bln Then
            ' NumberOfTool sizes the per-tool array and the SelectTool loops, so it is read before
            ' both. ToolNumFlag marks that the count came from this file.
            CFGFileData.Tool.NumberOfTool = Short.Parse(ParamStr)
            ToolNumFlag = True
        End If 'If bln Then

        'Unitの状態を表す配列データのメモリを確保
        'もし、ユニットが1つなら行わない
        If CFGFileData.Tool.NumberOfUnit > 1 Then
            ' Unit data is built only for more than one unit. A single-unit machine keeps its
            ' previous UnitData untouched. SetUnitDataToolNum is called with NumberOfTool right
            ' after this ReDim and before the loop, so it acts on the new UnitData elements before
            ' their SelectTool entries are written.
            ReDim CFGFileData.Tool.UnitData(CFGFileData.Tool.NumberOfUnit - 1)
            'Unitの状態を表す配列データのメモリを確保
            Call CFGFileData.Tool.SetUnitDataToolNum(CFGFileData.Tool.NumberOfTool)
            For i = 0 To CFGFileData.Tool.NumberOfUnit - 1
                ' The per-unit keys are 1-based, for example "Unit1_Name" and "Unit1_SelectTool",
                ' for UnitData(0).
                FlagString = "Unit" & (i + 1).ToString & "_Name"
                'Unit_Nameの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    ' The unit name is stored as a Short code.
                    CFGFileData.Tool.UnitData(i).Name = Short.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "Unit" & (i + 1).ToString & "_SelectTool"
                'Unit_SelectToolの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    ' SelectTool is a comma list with one entry per tool, read by position up to
                    ' NumberOfTool-1. For example, with NumberOfTool=3, "1,0,1" gives True, False,
                    ' True.
                    For Num = 0 To CFGFileData.Tool.NumberOfTool - 1
                        ' The token string is compared with the number 1 as a numeric value, so
                        ' "1" gives True, while "0", "2" or any other number gives False.
                        If AryStr(Num) = 1 Then
                            CFGFileData.Tool.UnitData(i).SelectTool(Num) = True
                        Else
                            CFGFileData.Tool.UnitData(i).SelectTool(Num) = False
                        End If
                    Next 'Next Num
                End If 'If bln Then
            Next 'Next i
        End If ' If CFGFileData.Tool.NumberOfUnit > 1 Then

        'Toolの状態を表す配列データのメモリを確保
        If ToolNumFlag Then
            ' Runs only when NumberOfTool was found in this file. ReDim discards any earlier
            ' ToolData. For example, NumberOfTool=4 gives ToolData(0) to ToolData(3), read from
            ' keys Tool1_ to Tool4_.
            ReDim CFGFileData.Tool.ToolData(CFGFileData.Tool.NumberOfTool - 1)
            For i = 0 To CFGFileData.Tool.NumberOfTool - 1
                ' Each ToolN_ key fills ToolData(N-1). FlagString is rebuilt before every read
                ' because the comma splits below overwrite it.
                FlagString = "Tool" & (i + 1).ToString & "_Name"
                'Tool_Nameの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    ' Name, SPID and StatusToolID are whole-number Short codes. TypeMilling,
                    ' TypeVCut, HighPress and PressTypeG below are Boolean.Parse flags.
                    CFGFileData.Tool.ToolData(i).Name = Short.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_SPID"
                'Tool_SPIDの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.ToolData(i).SPID = Short.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_StatusToolID"
                'Tool_StatusToolIDの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.ToolData(i).StatusToolID = Short.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_TypeMilling"
                'Tool_TypeMillingの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.ToolData(i).TypeMilling = Boolean.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_TypeVCut"
                'Tool_TypeVCutの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.ToolData(i).TypeVCut = Boolean.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_HighPress"
                'Tool_HighPressの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.ToolData(i).HighPress = Boolean.Parse(ParamStr)
                End If 'If bln Then
                '【追記 06/11/20】
                FlagString = "Tool" & (i + 1).ToString & "_PressTypeG"
                'Tool_PressTypeGの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.ToolData(i).PressTypeG = Boolean.Parse(ParamStr)
                End If 'If bln Then
                '【追記ここまで】
                FlagString = "Tool" & (i + 1).ToString & "_Set"
                'Tool_Setの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    ' ToolN_Set is a list of exactly ten positional 0/1 flags, and all ten
                    ' positions are read. The bln variable is reused to hold each flag because its
                    ' read result is no longer needed here.
                    For Num = 0 To 10 - 1
                        If AryStr(Num) = 1 Then
                            bln = True
                        Else
                            bln = False
                        End If 'If AryStr(Num) = 1 Then
                        ' Position decides which capability is set: 0 Blade, 1 Press, 2 ZPos, 3
                        ' Speed, 4 CuttingCount, 5 UpDownCut, 6 Rpm, 7 ZSpeed, 8 VUncut, 9
                        ' VOffset. For example, "1,1,0,1,0,0,0,0,0,0" enables Blade, Press and
                        ' Speed.
                        Select Case Num
                            Case 0
                                CFGFileData.Tool.ToolData(i).BladeSet = bln
                            Case 1
                                CFGFileData.Tool.ToolData(i).PressSet = bln
                            Case 2
                                CFGFileData.Tool.ToolData(i).ZPosSet = bln
                            Case 3
                                CFGFileData.Tool.ToolData(i).SpeedSet = bln
                            Case 4
                                CFGFileData.Tool.ToolData(i).CuttingCountSet = bln
                            Case 5
                                CFGFileData.Tool.ToolData(i).UpDownCutSet = bln
                            Case 6
                                CFGFileData.Tool.ToolData(i).RpmSet = bln
                            Case 7
                                CFGFileData.Tool.ToolData(i).ZSpeedSet = bln
                            Case 8
                                CFGFileData.Tool.ToolData(i).VUncutSet = bln
                            Case 9
                                CFGFileData.Tool.ToolData(i).VOffsetSet = bln
                        End Select 'Select Case Num
                    Next 'Next Num
                End If 'If bln Then
                ' The key in the file is spelled "_PresParam", with one s, although the field is
                ' PressParam. The lookup depends on that exact spelling.
                FlagString = "Tool" & (i + 1).ToString & "_PresParam"
                'Tool_PresParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).PressParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).PressParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).PressParam.DefaultParam = Single.Parse(AryStr(2))
                    ' Every ToolN_ parameter range that follows uses the same four-field
                    ' max,min,default,decimal layout. The decimal field goes through Single and
                    ' then CShort.
                    CFGFileData.Tool.ToolData(i).PressParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_ZPosParam"
                'Tool_ZPosParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).ZPosParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).ZPosParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).ZPosParam.DefaultParam = Single.Parse(AryStr(2))
                    CFGFileData.Tool.ToolData(i).ZPosParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_SpeedParam"
                'Tool_SpeedParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).SpeedParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).SpeedParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).SpeedParam.DefaultParam = Single.Parse(AryStr(2))
                    CFGFileData.Tool.ToolData(i).SpeedParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_CuttingCountParam"
                'Tool_CuttingCountParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).CuttingCountParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).CuttingCountParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).CuttingCountParam.DefaultParam = Single.Parse(AryStr(2))
                    CFGFileData.Tool.ToolData(i).CuttingCountParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_RpmParam"
                'Tool_RpmParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).RpmParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).RpmParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).RpmParam.DefaultParam = Single.Parse(AryStr(2))
                    CFGFileData.Tool.ToolData(i).RpmParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_ZSpeedParam"
                'Tool_ZSpeedParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).ZSpeedParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).ZSpeedParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).ZSpeedParam.DefaultParam = Single.Parse(AryStr(2))
                    CFGFileData.Tool.ToolData(i).ZSpeedParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_VUncutParam"
                'Tool_VUncutParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).VUncutParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).VUncutParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).VUncutParam.DefaultParam = Single.Parse(AryStr(2))
                    CFGFileData.Tool.ToolData(i).VUncutParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
                FlagString = "Tool" & (i + 1).ToString & "_VOffsetParam"
                'Tool_VOffsetParamの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    CFGFileData.Tool.ToolData(i).VOffsetParam.MaxParam = Single.Parse(AryStr(0))
                    CFGFileData.Tool.ToolData(i).VOffsetParam.MinParam = Single.Parse(AryStr(1))
                    CFGFileData.Tool.ToolData(i).VOffsetParam.DefaultParam = Single.Parse(AryStr(2))
                    CFGFileData.Tool.ToolData(i).VOffsetParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
                End If 'If bln Then
            Next 'Next i
        End If '       If ToolNumFlag Then

        'UnitKindの状態を表す配列データのメモリを確保
        If CFGFileData.Tool.NumberOfUnitKind <> 0 Then
            ' UnitKind data is built whenever NumberOfUnitKind is nonzero. ReDim replaces the
            ' earlier array, and SetUnitKindToolNum is then called with NumberOfTool before the
            ' per-kind SelectTool entries are filled.
            ReDim CFGFileData.Tool.UnitKind(CFGFileData.Tool.NumberOfUnitKind - 1)
            'UnitKindの状態を表す配列データのメモリを確保
            Call CFGFileData.Tool.SetUnitKindToolNum(CFGFileData.Tool.NumberOfTool)
            For i = 0 To CFGFileData.Tool.NumberOfUnitKind - 1
                ' UnitKindN_ keys are 1-based and fill UnitKind(N-1). Name and ID are Short codes,
                ' and HighPress and Milling are Boolean.Parse flags.
                FlagString = "UnitKind" & (i + 1).ToString & "_Name"
                'UnitKind_Nameの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.UnitKind(i).Name = Short.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "UnitKind" & (i + 1).ToString & "_ID"
                'UnitKind_IDの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.UnitKind(i).ID = Short.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "UnitKind" & (i + 1).ToString & "_HighPress"
                'UnitKind_HighPressの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.UnitKind(i).HighPress = Boolean.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "UnitKind" & (i + 1).ToString & "_Milling"
                'UnitKind_Millingの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    CFGFileData.Tool.UnitKind(i).Milling = Boolean.Parse(ParamStr)
                End If 'If bln Then
                FlagString = "UnitKind" & (i + 1).ToString & "_SelectTool"
                'UnitKind_SelectToolの読込み
                bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
                If bln Then
                    FlagString = ","
                    Call GetToken(ParamStr, FlagString, AryStr, j)
                    ' This is the same positional 0/1 tool list as the unit SelectTool, read for
                    ' NumberOfTool entries.
                    For Num = 0 To CFGFileData.Tool.NumberOfTool - 1
                        If AryStr(Num) = 1 Then
                            CFGFileData.Tool.UnitKind(i).SelectTool(Num) = True
                        Else
                            CFGFileData.Tool.UnitKind(i).SelectTool(Num) = False
                        End If
                    Next 'Next Num
                End If 'If bln Then
            Next 'Next i
        End If '  If CFGFileData.Tool.NumberOfUnitKind <> 0 Then

        'Pen_PresParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "PenPressParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            ' The pen pressure and pen speed ranges use the four-field max,min,default,decimal
            ' layout. They are read whatever the tool or unit counts are.
            CFGFileData.Tool.PenPressParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.PenPressParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.PenPressParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.PenPressParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'Pen_SpeedParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "PenSpeedParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.PenSpeedParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.PenSpeedParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.PenSpeedParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.PenSpeedParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then

        'BaseTool_Setの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_Set", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            ' BaseTool_Set uses the same ten positional flags, in the same order, as ToolN_Set,
            ' but applies them to BaseToolParam.
            For Num = 0 To 10 - 1
                If AryStr(Num) = 1 Then
                    bln = True
                Else
                    bln = False
                End If 'If AryStr(Num) = 1 Then
                Select Case Num
                    Case 0
                        CFGFileData.Tool.BaseToolParam.BladeSet = bln
                    Case 1
                        CFGFileData.Tool.BaseToolParam.PressSet = bln
                    Case 2
                        CFGFileData.Tool.BaseToolParam.ZPosSet = bln
                    Case 3
                        CFGFileData.Tool.BaseToolParam.SpeedSet = bln
                    Case 4
                        CFGFileData.Tool.BaseToolParam.CuttingCountSet = bln
                    Case 5
                        CFGFileData.Tool.BaseToolParam.UpDownCutSet = bln
                    Case 6
                        CFGFileData.Tool.BaseToolParam.RpmSet = bln
                    Case 7
                        CFGFileData.Tool.BaseToolParam.ZSpeedSet = bln
                    Case 8
                        CFGFileData.Tool.BaseToolParam.VUncutSet = bln
                    Case 9
                        CFGFileData.Tool.BaseToolParam.VOffsetSet = bln
                End Select 'Select Case Num
            Next 'Next Num
        End If 'If bln Then

        '【追記 06/11/20】
        'BaseToolPressTypeGの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseToolPressTypeG", ParamStr)
        If bln Then
            ' BaseToolPressTypeG is kept as its own key, separate from the ten-flag list.
            CFGFileData.Tool.BaseToolParam.PressTypeG = Boolean.Parse(ParamStr)
        End If 'If bln Then
        '【追記ここまで】

        'BaseTool_PresParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_PresParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            ' Unlike the per-tool key, the base-tool pressure key is spelled "BaseTool_PresParam".
            ' It uses the four-field range layout, as do the BaseTool ranges that follow.
            CFGFileData.Tool.BaseToolParam.PressParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.PressParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.PressParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'BaseTool_ZPosParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_ZPosParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.BaseToolParam.ZPosParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.ZPosParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.ZPosParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'BaseTool_SpeedParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_SpeedParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.BaseToolParam.SpeedParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.SpeedParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.SpeedParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'BaseTool_CuttingCountParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_CuttingCountParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.BaseToolParam.CuttingCountParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.CuttingCountParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.CuttingCountParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.CuttingCountParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'BaseTool_RpmParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_RpmParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.BaseToolParam.RpmParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.RpmParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.RpmParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.RpmParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'BaseTool_ZSpeedParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_ZSpeedParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.BaseToolParam.ZSpeedParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.ZSpeedParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.ZSpeedParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.ZSpeedParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'BaseTool_VUncutParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_VUncutParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.BaseToolParam.VUncutParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.VUncutParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.VUncutParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.VUncutParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then
        'BaseTool_VOffsetParamの読込み
        bln = INICFGReadWrapper(FilePath, "Tool", "BaseTool_VOffsetParam", ParamStr)
        If bln Then
            FlagString = ","
            Call GetToken(ParamStr, FlagString, AryStr, j)
            CFGFileData.Tool.BaseToolParam.VOffsetParam.MaxParam = Single.Parse(AryStr(0))
            CFGFileData.Tool.BaseToolParam.VOffsetParam.MinParam = Single.Parse(AryStr(1))
            CFGFileData.Tool.BaseToolParam.VOffsetParam.DefaultParam = Single.Parse(AryStr(2))
            CFGFileData.Tool.BaseToolParam.VOffsetParam.DecimalPoint = CShort(Single.Parse(AryStr(3)))
        End If 'If bln Then

        'MaxToolNoを読み込む
        bln = INICFGReadWrapper(FilePath, "Tool", "MaxToolNo", ParamStr)
        If bln Then
            ' MaxToolNo is a Short read on its own, with no check against NumberOfTool.
            CFGFileData.Tool.MaxToolNo = Short.Parse(ParamStr)
        End If 'If bln Then

        'PenNo_Tool1～6を読み込む
        For i = 0 To 6 - 1
            ' Exactly six keys, PenNo_Tool1 to PenNo_Tool6, are tried, filling PenNoTool(0) to
            ' PenNoTool(5). Missing ones keep their previous entries.
            FlagString = "PenNo_Tool" & (i + 1).ToString
            bln = INICFGReadWrapper(FilePath, "Tool", FlagString, ParamStr)
            If bln Then
                FlagString = ","
                Call GetToken(ParamStr, FlagString, AryStr, j)
                ' Each entry is a "unit,tool" pair. Both values go through Single and then CShort,
                ' so "2,3" gives UnitName 2 and ToolName 3.
                CFGFileData.Tool.PenNoTool(i).UnitName = CShort(Single.Parse(AryStr(0)))
                CFGFileData.Tool.PenNoTool(i).ToolName = CShort(Single.Parse(AryStr(1)))
            End If 'If bln Then
        Next 'Next i

        '【追記 04/08/02】
        'STARTの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "START", ParamStr)
        If bln Then
            ' The Command section begins here. Each value is stored as raw text with no parsing,
            ' so none of these reads can throw on content, and an absent key keeps the earlier
            ' command string.
            CFGFileData.Command.START = ParamStr
        End If 'If bln Then

        'PENDOWNの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "PENDOWN", ParamStr)
        If bln Then
            CFGFileData.Command.PENDOWN = ParamStr
        End If 'If bln Then

        'PENUPの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "PENUP", ParamStr)
        If bln Then
            CFGFileData.Command.PENUP = ParamStr
        End If 'If bln Then

        'LINEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "LINE", ParamStr)
        If bln Then
            CFGFileData.Command.LINE = ParamStr
        End If 'If bln Then

        'ARCの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "ARC", ParamStr)
        If bln Then
            CFGFileData.Command.ARC = ParamStr
        End If 'If bln Then

        'CIRCLEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "CIRCLE", ParamStr)
        If bln Then
            CFGFileData.Command.CIRCLE = ParamStr
        End If 'If bln Then

        'ELLIPSEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "ELLIPSE", ParamStr)
        If bln Then
            CFGFileData.Command.ELLIPSE = ParamStr
        End If 'If bln Then

        'SPLINEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "SPLINE", ParamStr)
        If bln Then
            CFGFileData.Command.SPLINE = ParamStr
        End If 'If bln Then

        'CONSPLINEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "CONSPLINE", ParamStr)
        If bln Then
            CFGFileData.Command.CONSPLINE = ParamStr
        End If 'If bln Then

        'PRESS_Gの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "PRESS_G", ParamStr)
        If bln Then
            CFGFileData.Command.PRESS_G = ParamStr
        End If 'If bln Then

        'PRESS_LVの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "PRESS_LV", ParamStr)
        If bln Then
            CFGFileData.Command.PRESS_LV = ParamStr
        End If 'If bln Then

        'SPEEDの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "SPEED", ParamStr)
        If bln Then
            CFGFileData.Command.SPEED = ParamStr
        End If 'If bln Then

        'TOOLSETの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "TOOLSET", ParamStr)
        If bln Then
            CFGFileData.Command.TOOLSET = ParamStr
        End If 'If bln Then

        'MOVEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "MOVE", ParamStr)
        If bln Then
            CFGFileData.Command.MOVE = ParamStr
        End If 'If bln Then

        'SCALEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "SCALE", ParamStr)
        If bln Then
            CFGFileData.Command.SCALE = ParamStr
        End If 'If bln Then

        'ENDの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "END", ParamStr)
        If bln Then
            ' The keys END and OPTION are stored in fields named ENDCommand and OPTIONCommand.
            ' Every other command key matches its field name.
            CFGFileData.Command.ENDCommand = ParamStr
        End If 'If bln Then

        'OPTIONの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "OPTION", ParamStr)
        If bln Then
            CFGFileData.Command.OPTIONCommand = ParamStr
        End If 'If bln Then

        'STARTPRESSの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "STARTPRESS", ParamStr)
        If bln Then
            CFGFileData.Command.STARTPRESS = ParamStr
        End If 'If bln Then

        'THETAの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "THETA", ParamStr)
        If bln Then
            CFGFileData.Command.THETA = ParamStr
        End If 'If bln Then


        '【追記 04/09/23】 LINESTARTの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "LINESTART", ParamStr)
        If bln Then
            CFGFileData.Command.LINESTART = ParamStr
        End If 'If bln Then
        '【追記ここまで】

        '【追記 05/02/08】 CUTOUTLENGTHの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "CUTOUTLENGTH", ParamStr)
        If bln Then
            CFGFileData.Command.CUTOUTLENGTH = ParamStr
        End If 'If bln Then
        '【追記ここまで】

        'CUTTERBREAKの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "CUTTERBREAK", ParamStr)
        If bln Then
            CFGFileData.Command.CUTTERBREAK = ParamStr
        End If 'If bln Then


        'CUTAREAの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "CUTAREA", ParamStr)
        If bln Then
            CFGFileData.Command.CUTAREA = ParamStr
        End If 'If bln Then

        'CUTAREARELEASEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "CUTAREARELEASE", ParamStr)
        If bln Then
            CFGFileData.Command.CUTAREARELEASE = ParamStr
        End If 'If bln Then


        'ZDOWNの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "ZDOWN", ParamStr)
        If bln Then
            CFGFileData.Command.ZDOWN = ParamStr
        End If 'If bln Then

        'SCULPPOSITIONの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "SCULPPOSITION", ParamStr)
        If bln Then
            CFGFileData.Command.SCULPPOSITION = ParamStr
        End If 'If bln Then

        'VCUTの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "VCUT", ParamStr)
        If bln Then
            CFGFileData.Command.VCUT = ParamStr
        End If 'If bln Then

        'VSETの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "VSET", ParamStr)
        If bln Then
            CFGFileData.Command.VSET = ParamStr
        End If 'If bln Then

        'TOOLGETの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "TOOLGET", ParamStr)
        If bln Then
            CFGFileData.Command.TOOLGET = ParamStr
        End If 'If bln Then

        'OUTPUTAREAの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "OUTPUTAREA", ParamStr)
        If bln Then
            CFGFileData.Command.OUTPUTAREA = ParamStr
        End If 'If bln Then

        'EDGERECOGNITIONの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "EDGERECOGNITION", ParamStr)
        If bln Then
            CFGFileData.Command.EDGERECOGNITION = ParamStr
        End If 'If bln Then

        'REVERSECUTFROの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "REVERSECUTFRO", ParamStr)
        If bln Then
            CFGFileData.Command.REVERSECUTFRO = ParamStr
        End If 'If bln Then

        'REVERSECUTREVの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "REVERSECUTREV", ParamStr)
        If bln Then
            CFGFileData.Command.REVERSECUTREV = ParamStr
        End If 'If bln Then

        '【追記 04/11/18】 NOPENUPCIRCLEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "NOPENUPCIRCLE", ParamStr)
        If bln Then
            ' NOPENUPCIRCLE, like the other command keys, is copied as the exact string found in
            ' the file.
            CFGFileData.Command.NOPENUPCIRCLE = ParamStr
        End If 'If bln Then
        '【追記ここまで】

        '【追記 05/02/28】 リアルタイムステータス用コマンド
        bln = INICFGReadWrapper(FilePath, "Command", "GETPENSTATUS", ParamStr)
        If bln Then
            ' The status-query command string is stored the same way as the drawing commands.
            CFGFileData.Command.GETPENSTATUS = ParamStr
        End If 'If bln Then

        '【追記 05/05/16】
        'BLOWEROFFの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "BLOWEROFF", ParamStr)
        If bln Then
            CFGFileData.Command.BLOWEROFF = ParamStr
        End If 'If bln Then

        'BLOWERONの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "BLOWERON", ParamStr)
        If bln Then
            CFGFileData.Command.BLOWERON = ParamStr
        End If 'If bln Then
        '【追記 05/05/16】 ここまで

        '【追記 05/02/15】
        'TOMBODISTANCEの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "TOMBODISTANCE", ParamStr)
        If bln Then
            CFGFileData.Command.TOMBODISTANCE = ParamStr
        End If 'If bln Then

        'TOMBORECOGNITIONの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "TOMBORECOGNITION", ParamStr)
        If bln Then
            ' TOMBORECOGNITION and TOMBORECOGNITIONCAMERA are separate keys and fields, so each
            ' can be set on its own.
            CFGFileData.Command.TOMBORECOGNITION = ParamStr
        End If 'If bln Then

        'TOMBORECOGNITIONCAMERAの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "TOMBORECOGNITIONCAMERA", ParamStr)
        If bln Then
            CFGFileData.Command.TOMBORECOGNITIONCAMERA = ParamStr
        End If 'If bln Then

        '【追記 05/03/10】 TOMBOCOPYの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "TOMBOCOPY", ParamStr)
        If bln Then
            CFGFileData.Command.TOMBOCOPY = ParamStr
        End If 'If bln Then
        '【追記ここまで】

        '【追記 06/01/22】 ZSPEEDの読込み
        bln = INICFGReadWrapper(FilePath, "Command", "ZSPEED", ParamStr)
        If bln Then
            ' ZSPEED is the last key read. Once the Command section is copied, the method ends
            ' without checking that the counts and arrays built above agree with one another.
            CFGFileData.Command.ZSPEED = ParamStr
        End If 'If bln Then
        '【追記ここまで】

    End Sub 'Public Sub CFGFileRead(ByVal MachineName As String)
End Module
