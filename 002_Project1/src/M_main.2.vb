' Loads saved settings from an INI file into the shared INIFileData structure, and records in
' INIReadFirst whether that file held any usable settings. INIFileRead builds the file path and
' probes one key to decide whether to read anything further. It then pulls each remaining key
' through INICFGReadWrapper and converts the returned text with the .NET Parse method that matches
' the field's type. INICFGReadWrapper fetches one raw value with the Win32 GetPrivateProfileString
' call and trims it to a plain string. A field whose key is absent is not assigned, so it keeps
' the value it held before the call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System
Partial Module M_main

    ''' <summary>
    ''' Fills INIFileData section by section: Plotter, Communication, DXF, Other, OutputSetting,
    ''' then CutPreviewSetting. Every key follows the same pattern: read it through
    ''' INICFGReadWrapper, and assign the field only when the wrapper returns True. Nothing here
    ''' catches exceptions, so one malformed value stops the whole read at that key, and every field
    ''' after it keeps its earlier value.
    ''' </summary>
    Public Sub INIFileRead()
        Dim FilePath As String
        Dim GetStr As String
        Dim Flag As Boolean

        ' The file sits directly in the folder held by EsMyDocFolder, joined with a backslash.
        ' Both names are module-level values, so they must already be set when this runs.
        FilePath = EsMyDocFolder & "\" & INIFILENAME
        GetStr = ""
        ' Plotter/UsePlotter is the probe key. If it is missing, or present with an empty value,
        ' the wrapper returns False.
        Flag = INICFGReadWrapper(FilePath, "Plotter", "UsePlotter", GetStr)
        If Flag = False Then
            ' When the probe key is missing, no other key is read, even if other sections exist in
            ' the file. The caller is told only through INIReadFirst.
            INIReadFirst = True
        Else

            INIReadFirst = False
            ' Stored as raw text with no parsing. A stored value of "No" arrives here as an empty
            ' string, because the wrapper blanks it.
            INIFileData.Plotter.UsePlotter = GetStr

            Flag = INICFGReadWrapper(FilePath, "Plotter", "UserWidth", GetStr)
            If Flag = True Then
                ' Single.Parse reads the text using the current culture's number format. Text that
                ' is not a number throws FormatException, which ends the read at this key.
                INIFileData.Plotter.UserWidth = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "UserHeight", GetStr)
            If Flag = True Then
                INIFileData.Plotter.UserHeight = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Origin", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Origin = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Tool1", GetStr)
            If Flag = True Then
                ' The keys Tool1 to Tool6 map to array indices 0 to 5, so the Tool array must
                ' already have at least six elements.
                INIFileData.Plotter.Tool(0) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Tool2", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Tool(1) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Tool3", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Tool(2) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Tool4", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Tool(3) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Tool5", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Tool(4) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Tool6", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Tool(5) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Station1", GetStr)
            If Flag = True Then
                ' The Station1 to Station6 keys follow the same one-based-key, zero-based-index
                ' mapping as the Tool keys above.
                INIFileData.Plotter.Station(0) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Station2", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Station(1) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Station3", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Station(2) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Station4", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Station(3) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Station5", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Station(4) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "Station6", GetStr)
            If Flag = True Then
                INIFileData.Plotter.Station(5) = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Plotter", "ZPosSetMethod", GetStr)
            If Flag = True Then
                ' Short.Parse accepts only whole numbers from -32768 to 32767. Values outside that
                ' range throw OverflowException instead of being clipped.
                INIFileData.Plotter.ZPosSetMethod = Short.Parse(GetStr)
            End If


            'Communication--------------------------------------------------------------------------
            Flag = INICFGReadWrapper(FilePath, "Communication", "PortType", GetStr)
            If Flag = True Then
                ' Like UsePlotter, this is kept as the literal text from the file.
                INIFileData.Communication.PortType = GetStr
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "ComIPAddressFlag", GetStr)
            If Flag = True Then
                ' Boolean.Parse accepts "True" or "False" in any letter case, with surrounding
                ' spaces allowed. "0" and "1" throw FormatException here, unlike the two flags in
                ' the Other section that are handled specially.
                INIFileData.Communication.ComIPAddressFlag = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "ComIPAddressName", GetStr)
            If Flag = True Then
                INIFileData.Communication.ComIPAddressName = GetStr
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "PortName", GetStr)
            If Flag = True Then
                INIFileData.Communication.PortName = GetStr
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "Baudrate", GetStr)
            If Flag = True Then
                ' Integer.Parse expects plain decimal digits with an optional sign. For example,
                ' "9600" becomes 9600.
                INIFileData.Communication.Baudrate = Integer.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "Databit", GetStr)
            If Flag = True Then
                ' The INI key is spelled "Databit", but INI key lookup ignores case, so "DataBit"
                ' in the file matches too. Byte.Parse only accepts 0 to 255: "8" parses, while
                ' "256" throws OverflowException.
                INIFileData.Communication.DataBit = Byte.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "Stopbit", GetStr)
            If Flag = True Then
                INIFileData.Communication.StopBit = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "Parity", GetStr)
            If Flag = True Then
                INIFileData.Communication.Parity = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Communication", "Handshake", GetStr)
            If Flag = True Then
                ' HandShake is read as a Boolean, so the file must store True or False, not a
                ' numeric handshake code.
                INIFileData.Communication.HandShake = Boolean.Parse(GetStr)
            End If

            'DXF------------------------------------------------------------------------------------
            Flag = INICFGReadWrapper(FilePath, "DXF", "ReadInch", GetStr)
            If Flag = True Then
                ' DXF flags use strict Boolean.Parse, so "1" or "Yes" in the file throws.
                INIFileData.DXF.ReadInch = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "DXF", "AutoGroup", GetStr)
            If Flag = True Then
                INIFileData.DXF.AutoGroup = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "DXF", "LayerDialogOpen", GetStr)
            If Flag = True Then
                INIFileData.DXF.LayerDialogOpen = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "DXF", "DXFReadType", GetStr)
            If Flag = True Then
                ' DXFReadType is a Short and is stored without checking its range.
                INIFileData.DXF.DXFReadType = Short.Parse(GetStr)
            End If

            'Other----------------------------------------------------------------------------------
            Flag = INICFGReadWrapper(FilePath, "Other", "DBBackupFlag", GetStr)
            If Flag = True Then
                ' DBBackupFlag accepts both numeric and word forms. "0" gives False, "1" gives
                ' True, and any other text goes to Boolean.Parse. So "true" gives True, while "2"
                ' throws.
                If GetStr = "0" Then
                    INIFileData.Other.DBBackupFlag = False
                ElseIf GetStr = "1" Then
                    INIFileData.Other.DBBackupFlag = True
                Else
                    INIFileData.Other.DBBackupFlag = Boolean.Parse(GetStr)
                End If
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "DBBackupFolder", GetStr)
            If Flag = True Then
                ' The folder and path settings below are stored as given. A value of "No" in the
                ' file clears them to an empty string.
                INIFileData.Other.DBBackupFolder = GetStr
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "DXFPath", GetStr)
            If Flag = True Then
                INIFileData.Other.DXFPath = GetStr
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "MDTPath", GetStr)
            If Flag = True Then
                INIFileData.Other.MDTPath = GetStr
            End If

            Flag = INICFGReadWrapper(FilePath, "Other", "SamePointWidth", GetStr)
            If Flag = True Then
                ' SamePointWidth, MakeLineDis and MakeLineDeg are read as Single values using the
                ' current culture's number format.
                INIFileData.Other.SamePointWidth = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "MakeLineDis", GetStr)
            If Flag = True Then
                INIFileData.Other.MakeLineDis = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "MakeLineDeg", GetStr)
            If Flag = True Then
                INIFileData.Other.MakeLineDeg = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "DivisionFlag", GetStr)
            If Flag = True Then
                ' The key is "DivisionFlag", but the field is DivisionCutFlag, and "DivisionValue"
                ' fills DivisionCutValue. The key text is what the file must contain, so renaming
                ' fields does not change which keys are read.
                INIFileData.Other.DivisionCutFlag = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "DivisionValue", GetStr)
            If Flag = True Then
                INIFileData.Other.DivisionCutValue = Single.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "Other", "offset", GetStr)
            If Flag = True Then
                ' The lowercase key "offset" fills OffsetSaveFlag. It accepts the same
                ' "0"/"1"/Boolean text forms as DBBackupFlag.
                If GetStr = "0" Then
                    INIFileData.Other.OffsetSaveFlag = False
                ElseIf GetStr = "1" Then
                    INIFileData.Other.OffsetSaveFlag = True
                Else
                    INIFileData.Other.OffsetSaveFlag = Boolean.Parse(GetStr)
                End If
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "offsetX", GetStr)
            If Flag = True Then
                ' The offsetX and offsetY keys fill OffsetSaveX and OffsetSaveY as Single values.
                INIFileData.Other.OffsetSaveX = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "offsetY", GetStr)
            If Flag = True Then
                INIFileData.Other.OffsetSaveY = Single.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "Other", "MenuIconSize", GetStr)
            If Flag = True Then
                ' MenuIconSize is parsed as a Single, so a fractional value such as "1.5" is
                ' accepted where the culture uses a period as the decimal separator.
                INIFileData.Other.MenuIconSize = Single.Parse(GetStr)
            End If


            '--CommentOutput-----------------------------------------------------------------------------
            Flag = INICFGReadWrapper(FilePath, "Other", "CommentOutput", GetStr)
            If Flag = True Then
                ' CommentOutput uses strict Boolean.Parse. The three values after it are two
                ' Singles and one Integer.
                INIFileData.Other.CommentOutput = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "CommentPress", GetStr)
            If Flag = True Then
                INIFileData.Other.CommentPress = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "CommentSpeed", GetStr)
            If Flag = True Then
                INIFileData.Other.CommentSpeed = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "Other", "CommentLayerColor", GetStr)
            If Flag = True Then
                ' The colour is read as a decimal Integer. Text in hexadecimal form throws
                ' FormatException rather than being converted.
                INIFileData.Other.CommentLayerColor = Integer.Parse(GetStr)
            End If

            '--OutputSetting----------------------------------------------------------------------------
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "CompletedOrder", GetStr)
            If Flag = True Then
                ' CompletedOrder is read as a Short code.
                INIFileData.OutputSetting.CompletedOrder = Short.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TrialCut", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.CompletedOrder = CShort(Boolean.Parse(GetStr))
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "OutputAreaPenDown", GetStr)
            If Flag = True Then
                ' The OutputSetting flags from here on use strict Boolean.Parse.
                INIFileData.OutputSetting.OutputAreaPenDown = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "DivideCut", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.DivideCut = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "StartBlowerON", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.StartBlowerON = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EndBlowerOFF", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.EndBlowerOFF = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "AllPenOutput", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.AllPenOutput = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "AllPenOutputPress", GetStr)
            If Flag = True Then
                ' AllPenOutputPress and AllPenOutputSpeed are Single values that go with the
                ' AllPenOutput flag just read.
                INIFileData.OutputSetting.AllPenOutputPress = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "AllPenOutputSpeed", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.AllPenOutputSpeed = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TraceOutputSpeed", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.TraceOutputSpeed = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EndHeadLocateFlag", GetStr)
            If Flag = True Then
                ' EndHeadLocateFlag, EndHeadLocate, and the two EndHeadLocateOffset values are
                ' read as independent keys. A missing flag does not stop the position and offsets
                ' from being read.
                INIFileData.OutputSetting.EndHeadLocateFlag = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EndHeadLocate", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.EndHeadLocate = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EndHeadLocateOffsetX", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.EndHeadLocateOffsetX = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EndHeadLocateOffsetY", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.EndHeadLocateOffsetY = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboCopyType", GetStr)
            If Flag = True Then
                ' TomboCopyType and the two TomboCopyCount values are Shorts; the two
                ' TomboCopyOffset values after them are Singles.
                INIFileData.OutputSetting.TomboCopyType = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboCopyCountX", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.TomboCopyCountX = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboCopyCountY", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.TomboCopyCountY = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboCopyOffsetX", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.TomboCopyOffsetX = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboCopyOffsetY", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.TomboCopyOffsetY = Single.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboSearchPosFirst", GetStr)
            If Flag = True Then
                ' TomboSearchPosFirst and TomboSearchPosAfter are stored as Short codes without a
                ' range check.
                INIFileData.OutputSetting.TomboSearchPosFirst = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboSearchPosAfter", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.TomboSearchPosAfter = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "TomboSizeAdjust", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.TomboSizeAdjust = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "ReverseCut", GetStr)
            If Flag = True Then
                ' ReverseCut is a Boolean and ReverseCutDirection is a separate Short, so the file
                ' can hold a direction even when the flag is False.
                INIFileData.OutputSetting.ReverseCut = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "ReverseCutDirection", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.ReverseCutDirection = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EdgeFlag", GetStr)
            If Flag = True Then
                ' EdgeFlag is Boolean. EdgeCorner and EdgeWay are Short codes read right after it.
                INIFileData.OutputSetting.EdgeFlag = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EdgeCorner", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.EdgeCorner = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "EdgeWay", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.EdgeWay = Short.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "FluteOutput", GetStr)
            If Flag = True Then
                ' FluteOutput is Boolean and FluteDirection is a Short, following the same
                ' flag-plus-code layout.
                INIFileData.OutputSetting.FluteOutput = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "OutputSetting", "FluteDirection", GetStr)
            If Flag = True Then
                INIFileData.OutputSetting.FluteDirection = Short.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "CutDirectionCheck", GetStr)
            If Flag = True Then
                ' CutPreviewSetting keys come in pairs: a Boolean check flag followed by an
                ' Integer colour for the same preview element. The two direction colours, CCWColor
                ' and CWColor, share the single CutDirectionCheck flag.
                INIFileData.CutPreviewSetting.CutDirectionCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "CCWColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.CCWColor = Integer.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "CWColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.CWColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "CutDirectionArrowCheck", GetStr)
            If Flag = True Then
                ' Each preview pair below is read independently, so a missing colour key leaves
                ' the earlier colour in place while its check flag is still updated.
                INIFileData.CutPreviewSetting.CutDirectionArrowCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "CutDirectionArrowColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.CutDirectionArrowColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "StartPosCheck", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.StartPosCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "StartPosColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.StartPosColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "EndPosCheck", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.EndPosCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "EndPosColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.EndPosColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "HeadMoveCheck", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.HeadMoveCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "HeadMoveColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.HeadMoveColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "CutOrderCheck", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.CutOrderCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "CutOrderColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.CutOrderColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "ToolPosCheck", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.ToolPosCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "ToolPosColor", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.ToolPosColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "OriginalLineCheck", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.OriginalLineCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "OriginalLineColor", GetStr)
            If Flag = True Then
                ' OriginalLineColor follows the same decimal-Integer rule as the other colours.
                INIFileData.CutPreviewSetting.OriginalLineColor = Integer.Parse(GetStr)
            End If

            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "VCutLineCheck", GetStr)
            If Flag = True Then
                INIFileData.CutPreviewSetting.VCutLineCheck = Boolean.Parse(GetStr)
            End If
            Flag = INICFGReadWrapper(FilePath, "CutPreviewSetting", "VCutLineColor", GetStr)
            If Flag = True Then
                ' This is the last key read. Any extra keys in the file are ignored, because
                ' nothing enumerates the sections.
                INIFileData.CutPreviewSetting.VCutLineColor = Integer.Parse(GetStr)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Reads one INI value into GetStr. It returns True when the key exists with non-empty text,
    ''' and False when the key is missing or empty. A stored value of exactly "No" is returned as an
    ''' empty string with True, so callers see the key as present but blank.
    ''' </summary>
    Public Function INICFGReadWrapper(ByVal FilePath As String, ByVal Section As String, ByVal Key As String, ByRef GetStr As String) As Boolean
        Dim LinStr As VB6.FixedLengthString
        Dim ReadLen As Integer
        Dim Ress As Integer
        Dim I As Integer
        Dim Flag As Boolean

        ' The buffer holds 1024 characters, but the call below is told only 1000, so the call
        ' cannot write past the buffer. Longer values are cut to fit in the size given to the
        ' call.
        LinStr = New VB6.FixedLengthString(1024)
        Flag = False
        ' GetStr is cleared first, so a False result always comes with an empty string and never a
        ' value left over from the caller's previous key.
        GetStr = ""

        ' The default argument is an empty string, so a missing key and a key with an empty value
        ' both make the call return 0 characters.
        ReadLen = GetPrivateProfileString(Section, Key, "", LinStr.Value, 1000, FilePath)

        If ReadLen = 0 Then
            ' Leaving here returns the function's default value, False. GetStr stays empty.
            Exit Function
        End If

        I = 0
        Do While "" & vbNullChar & "" = LinStr.Value(ReadLen - I - 1)
            I = I + 1
        Loop

        GetStr = VB.Left(LinStr.Value, ReadLen - I)


        ' The exact text "No" is turned into an empty string. Numeric or Boolean parsing of that
        ' key in the caller will then throw, because "" is not a valid number or Boolean.
        If GetStr = ("No") Then
            GetStr = ""
        End If

        Flag = True


        ' The function reaches this point only after a non-empty read, so it returns True here.
        INICFGReadWrapper = Flag

    End Function
End Module
