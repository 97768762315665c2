' Saves the shared in-memory settings record to an INI file in the user's document folder, one key
' at a time. It also seeds a per-series data folder with default CSV files, copies machine
' defaults from the config record into a settings record, performs the save steps run at shutdown,
' scans figure entries, and draws a crosshair over the active form. INIFileWrite sends every value
' through INICFGWriteWrapper, which converts it to text and reports success or failure for that
' single key. CAMLINK_end fills empty path settings with the document folder before calling
' INIFileWrite, so those keys are written with a folder. The module-level state these routines
' share includes INIFileData, CFGFileData, EsMyDocFolder, UNewfig and jele3.
Option Strict Off
Option Explicit On

Imports netDxf

Partial Module M_main
	
	''' <summary>
	''' Converts any value with ToString and writes it as Key under Section in the INI file at
	''' FilePath through WritePrivateProfileString. It returns False when that call returns 0, which
	''' the Win32 profile API uses to signal failure, and True otherwise. Booleans are written as
	''' "True" or "False" and strings as they are. A Nothing value fails at the ToString call with a
	''' NullReferenceException instead of returning False.
	''' </summary>
	Public Function INICFGWriteWrapper(ByVal FilePath As String, ByVal Section As String, ByVal Key As String, ByVal SetData As Object) As Boolean

		' The result starts as False so that the early Exit Function reports failure without any
		' further assignment.
		INICFGWriteWrapper = False

		Dim ret As Int32
		' Numbers are formatted with the current culture, so a value of 2.5 may be stored as "2.5"
		' or "2,5" depending on the machine's regional settings.
		Dim SetStr As String = SetData.ToString

		' The profile API creates the file and the section when they are absent and replaces the
		' value of a key that already exists, so repeated saves overwrite the file in place
		' instead of appending to it.
		ret = WritePrivateProfileString(Section, Key, SetStr, FilePath)
		If ret = 0 Then
			Exit Function
		End If

		INICFGWriteWrapper = True

	End Function

	''' <summary>
	''' Writes every setting from INIFileData to the INI file in the document folder, in the section
	''' order Plotter, Communication, DXF, Other, OutputSetting, CutPreviewSetting. A failed key
	''' does not stop the remaining writes. Each failure is recorded, and all of them are reported
	''' together in one critical message box after the last key has been attempted.
	''' </summary>
	Sub INIFileWrite()
		Dim fpath As String
		Dim cnt As Integer
		Dim ret As Boolean
		Dim errMsg As String
		Dim FileWriteOK As Boolean

		' This flag starts True and is only ever set to False, so a single failed key is enough to
		' show the final message.
		FileWriteOK = True

		' Each failure appends a "[Section] - Key, " fragment. For example, failures on Origin and
		' AutoGroup produce "[Plotter] - Origin, [DXF] - AutoGroup, ".
		errMsg = ""

		'ファイルパス
		fpath = EsMyDocFolder & "\" & INIFILENAME

		ret = INICFGWriteWrapper(fpath, "Plotter", "UsePlotter", INIFileData.Plotter.UsePlotter)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - UsePlotter, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "UserWidth", INIFileData.Plotter.UserWidth)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - UserWidth, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "UserHeight", INIFileData.Plotter.UserHeight)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - UserHeight, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Origin", INIFileData.Plotter.Origin)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Origin, "
		End If

		' Tool array indices 0 to 5 are saved as keys Tool1 to Tool6. The array must hold at least
		' six entries, or the indexing throws before anything is written.
		ret = INICFGWriteWrapper(fpath, "Plotter", "Tool1", INIFileData.Plotter.Tool(0))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Tool1, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Tool2", INIFileData.Plotter.Tool(1))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Tool2, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Tool3", INIFileData.Plotter.Tool(2))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Tool3, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Tool4", INIFileData.Plotter.Tool(3))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Tool4, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Tool5", INIFileData.Plotter.Tool(4))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Tool5, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Tool6", INIFileData.Plotter.Tool(5))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Tool6, "
		End If

		' Station indices 0 to 5 are saved as keys Station1 to Station6 in the same one-based way
		' as the Tool keys above.
		ret = INICFGWriteWrapper(fpath, "Plotter", "Station1", INIFileData.Plotter.Station(0))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Station1, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Station2", INIFileData.Plotter.Station(1))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Station2, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Station3", INIFileData.Plotter.Station(2))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Station3, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Station4", INIFileData.Plotter.Station(3))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Station4, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Station5", INIFileData.Plotter.Station(4))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Station5, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "Station6", INIFileData.Plotter.Station(5))
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - Station6, "
		End If

		ret = INICFGWriteWrapper(fpath, "Plotter", "ZPosSetMethod", INIFileData.Plotter.ZPosSetMethod)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Plotter] - ZPosSetMethod, "
		End If

		' The Communication keys store the connection settings that SetINIReadCFGData can fill
		' from the machine configuration.
		ret = INICFGWriteWrapper(fpath, "Communication", "PortType", INIFileData.Communication.PortType)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - PortType, "
		End If

		ret = INICFGWriteWrapper(fpath, "Communication", "ComIPAddressFlag", INIFileData.Communication.ComIPAddressFlag)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - ComIPAddressFlag, "
		End If

		ret = INICFGWriteWrapper(fpath, "Communication", "ComIPAddressName", INIFileData.Communication.ComIPAddressName)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - ComIPAddressName, "
		End If

		ret = INICFGWriteWrapper(fpath, "Communication", "PortName", INIFileData.Communication.PortName)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - PortName, "
		End If

		ret = INICFGWriteWrapper(fpath, "Communication", "Baudrate", INIFileData.Communication.Baudrate)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - Baudrate, "
		End If

		' The key text "Databit" and "Stopbit" differs in case from the field names. The profile
		' API matches key names without regard to case.
		ret = INICFGWriteWrapper(fpath, "Communication", "Databit", INIFileData.Communication.DataBit)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - Databit, "
		End If

		ret = INICFGWriteWrapper(fpath, "Communication", "Stopbit", INIFileData.Communication.StopBit)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - Stopbit, "
		End If

		ret = INICFGWriteWrapper(fpath, "Communication", "Parity", INIFileData.Communication.Parity)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - Parity, "
		End If

		ret = INICFGWriteWrapper(fpath, "Communication", "Handshake", INIFileData.Communication.HandShake)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Communication] - Handshake, "
		End If

		' DXF section: file-reading options.
		ret = INICFGWriteWrapper(fpath, "DXF", "ReadInch", INIFileData.DXF.ReadInch)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[DXF] - ReadInch, "
		End If

		ret = INICFGWriteWrapper(fpath, "DXF", "AutoGroup", INIFileData.DXF.AutoGroup)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[DXF] - AutoGroup, "
		End If

		ret = INICFGWriteWrapper(fpath, "DXF", "LayerDialogOpen", INIFileData.DXF.LayerDialogOpen)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[DXF] - LayerDialogOpen, "
		End If

		ret = INICFGWriteWrapper(fpath, "DXF", "DXFReadType", INIFileData.DXF.DXFReadType)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[DXF] - DXFReadType, "
		End If

		' Other section. Some key names here differ from the field names they store, so code that
		' reads the file back must use the key strings exactly as written here.
		ret = INICFGWriteWrapper(fpath, "Other", "DBBackupFlag", INIFileData.Other.DBBackupFlag)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - DBBackupFlag, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "DBBackupFolder", INIFileData.Other.DBBackupFolder)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - DBBackupFolder, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "DXFPath", INIFileData.Other.DXFPath)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - DXFPath, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "MDTPath", INIFileData.Other.MDTPath)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - MDTPath, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "SamePointWidth", INIFileData.Other.SamePointWidth)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - SamePointWidth, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "MakeLineDis", INIFileData.Other.MakeLineDis)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - MakeLineDis, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "MakeLineDeg", INIFileData.Other.MakeLineDeg)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - MakeLineDeg, "
		End If

		' The key "DivisionFlag" stores DivisionCutFlag, and the key "DivisionValue" below stores
		' DivisionCutValue.
		ret = INICFGWriteWrapper(fpath, "Other", "DivisionFlag", INIFileData.Other.DivisionCutFlag)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - DivisionFlag, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "DivisionValue", INIFileData.Other.DivisionCutValue)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - DivisionValue, "
		End If

		' The key "offset" holds OffsetSaveFlag, while "offsetX" and "offsetY" hold the saved X
		' and Y values.
		ret = INICFGWriteWrapper(fpath, "Other", "offset", INIFileData.Other.OffsetSaveFlag)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - offset, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "offsetX", INIFileData.Other.OffsetSaveX)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - offsetX, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "offsetY", INIFileData.Other.OffsetSaveY)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - offsetY, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "MenuIconSize", INIFileData.Other.MenuIconSize)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - MenuIconSize, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "CommentOutput", INIFileData.Other.CommentOutput)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - CommentOutput, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "CommentPress", INIFileData.Other.CommentPress)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - CommentPress, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "CommentSpeed", INIFileData.Other.CommentSpeed)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - CommentSpeed, "
		End If

		ret = INICFGWriteWrapper(fpath, "Other", "CommentLayerColor", INIFileData.Other.CommentLayerColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[Other] - CommentLayerColor, "
		End If

		' OutputSetting section. EndHeadLocate and EdgeCorner are among the values that
		' SetINIReadCFGData seeds from the configured origin.
		ret = INICFGWriteWrapper(fpath, "OutputSetting", "CompletedOrder", INIFileData.OutputSetting.CompletedOrder)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - CompletedOrder, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "OutputAreaPenDown", INIFileData.OutputSetting.OutputAreaPenDown)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - OutputAreaPenDown, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "DivideCut", INIFileData.OutputSetting.DivideCut)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - DivideCut, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "StartBlowerON", INIFileData.OutputSetting.StartBlowerON)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - StartBlowerON, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EndBlowerOFF", INIFileData.OutputSetting.EndBlowerOFF)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EndBlowerOFF, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "AllPenOutput", INIFileData.OutputSetting.AllPenOutput)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - AllPenOutput, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "AllPenOutputPress", INIFileData.OutputSetting.AllPenOutputPress)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - AllPenOutputPress, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "AllPenOutputSpeed", INIFileData.OutputSetting.AllPenOutputSpeed)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - AllPenOutputSpeed, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TraceOutputSpeed", INIFileData.OutputSetting.TraceOutputSpeed)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TraceOutputSpeed, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EndHeadLocateFlag", INIFileData.OutputSetting.EndHeadLocateFlag)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EndHeadLocateFlag, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EndHeadLocate", INIFileData.OutputSetting.EndHeadLocate)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EndHeadLocate, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EndHeadLocateOffsetX", INIFileData.OutputSetting.EndHeadLocateOffsetX)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EndHeadLocateOffsetX, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EndHeadLocateOffsetY", INIFileData.OutputSetting.EndHeadLocateOffsetY)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EndHeadLocateOffsetY, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboCopyType", INIFileData.OutputSetting.TomboCopyType)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboCopyType, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboCopyCountX", INIFileData.OutputSetting.TomboCopyCountX)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboCopyCountX, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboCopyCountY", INIFileData.OutputSetting.TomboCopyCountY)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboCopyCountY, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboCopyOffsetX", INIFileData.OutputSetting.TomboCopyOffsetX)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboCopyOffsetX, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboCopyOffsetY", INIFileData.OutputSetting.TomboCopyOffsetY)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboCopyOffsetY, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboSearchPosFirst", INIFileData.OutputSetting.TomboSearchPosFirst)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboSearchPosFirst, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboSearchPosAfter", INIFileData.OutputSetting.TomboSearchPosAfter)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboSearchPosAfter, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "TomboSizeAdjust", INIFileData.OutputSetting.TomboSizeAdjust)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - TomboSizeAdjust, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "ReverseCut", INIFileData.OutputSetting.ReverseCut)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - ReverseCut, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "ReverseCutDirection", INIFileData.OutputSetting.ReverseCutDirection)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - ReverseCutDirection, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EdgeFlag", INIFileData.OutputSetting.EdgeFlag)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EdgeFlag, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EdgeCorner", INIFileData.OutputSetting.EdgeCorner)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EdgeCorner, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "EdgeWay", INIFileData.OutputSetting.EdgeWay)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - EdgeWay, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "FluteOutput", INIFileData.OutputSetting.FluteOutput)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - FluteOutput, "
		End If

		ret = INICFGWriteWrapper(fpath, "OutputSetting", "FluteDirection", INIFileData.OutputSetting.FluteDirection)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[OutputSetting] - FluteDirection, "
		End If

		' CutPreviewSetting section. Most entries come in pairs: a check flag followed by the
		' color used when that item is drawn.
		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "CutDirectionCheck", INIFileData.CutPreviewSetting.CutDirectionCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - CutDirectionCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "CCWColor", INIFileData.CutPreviewSetting.CCWColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - CCWColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "CWColor", INIFileData.CutPreviewSetting.CWColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - CWColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "CutDirectionArrowCheck", INIFileData.CutPreviewSetting.CutDirectionArrowCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - CutDirectionArrowCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "CutDirectionArrowColor", INIFileData.CutPreviewSetting.CutDirectionArrowColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - CutDirectionArrowColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "StartPosCheck", INIFileData.CutPreviewSetting.StartPosCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - StartPosCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "StartPosColor", INIFileData.CutPreviewSetting.StartPosColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - StartPosColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "EndPosCheck", INIFileData.CutPreviewSetting.EndPosCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - EndPosCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "EndPosColor", INIFileData.CutPreviewSetting.EndPosColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - EndPosColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "HeadMoveCheck", INIFileData.CutPreviewSetting.HeadMoveCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - HeadMoveCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "HeadMoveColor", INIFileData.CutPreviewSetting.HeadMoveColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - HeadMoveColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "CutOrderCheck", INIFileData.CutPreviewSetting.CutOrderCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - CutOrderCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "CutOrderColor", INIFileData.CutPreviewSetting.CutOrderColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - CutOrderColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "ToolPosCheck", INIFileData.CutPreviewSetting.ToolPosCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - ToolPosCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "ToolPosColor", INIFileData.CutPreviewSetting.ToolPosColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - ToolPosColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "OriginalLineCheck", INIFileData.CutPreviewSetting.OriginalLineCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - OriginalLineCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "OriginalLineColor", INIFileData.CutPreviewSetting.OriginalLineColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - OriginalLineColor, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "VCutLineCheck", INIFileData.CutPreviewSetting.VCutLineCheck)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - VCutLineCheck, "
		End If

		ret = INICFGWriteWrapper(fpath, "CutPreviewSetting", "VCutLineColor", INIFileData.CutPreviewSetting.VCutLineColor)
		If ret = False Then
			FileWriteOK = False
			errMsg = errMsg & "[CutPreviewSetting] - VCutLineColor, "
		End If

		If FileWriteOK = False Then
			' The list of failed keys, each ending in ", ", shows in the body below the file name
			' and the resource text.
			MsgBox(INIFILENAME & My.Resources.str1225 & vbCrLf & errMsg, MsgBoxStyle.Critical)
		End If

	End Sub

	''' <summary>
	''' Makes sure a folder named after CFGFileData.Config.SeriesName exists in the document folder
	''' and holds the CSV files copied from the DATA_BASE_FOLDER_NAME folder next to the executable.
	''' If the folder already exists, only FavSettings.csv is restored, and only when it is missing.
	''' Otherwise the folder is created and four files are copied into it. Neither branch has an
	''' error handler, so a failure propagates to the caller.
	''' </summary>
	Public Sub MakeMachineDBFile()

		Dim dirpath As String
		Dim dirdata As String
		Dim directory As String
		Dim fileName As String
		Dim destPath As String

		' The current directory is changed first because the following Dir call takes a relative
		' name, which is resolved against the current directory.
		ChDir(EsMyDocFolder)
		' Dir returns the matching name when it is found and "" when it is not. This choice
		' selects between the repair branch and the first-time setup branch.
		dirdata = Dir(CFGFileData.Config.SeriesName, FileAttribute.Directory)
		If dirdata <> "" Then
			directory = EsMyDocFolder & "\" & CFGFileData.Config.SeriesName

			' Given a full path, Dir returns only the bare file name when the file exists, or ""
			' when it does not.
			fileName = Dir(directory & "\FavSettings.csv")
			If fileName <> "" Then
				'Favoriteファイルがある場合は、リターン
				'ない場合、作成

				Exit Sub

			End If

			' destPath holds the bundled source file and dirpath holds the target inside the
			' series folder.
			destPath = My.Application.Info.DirectoryPath & "\" & DATA_BASE_FOLDER_NAME & "\FavSettings.csv"
			dirpath = directory & "\FavSettings.csv"

			' FileCopy raises an error if the bundled source file is missing. The target does not
			' exist at this point because of the check above.
			FileCopy(destPath, dirpath)
		Else
			directory = EsMyDocFolder & "\" & CFGFileData.Config.SeriesName
			' MkDir creates only this last folder level, so EsMyDocFolder itself must already
			' exist.
			MkDir(directory)

			' The setup branch copies Conditions.csv, MyCondSet.csv, OutputConditionNameData.csv
			' and FavSettings.csv. On success, both branches leave FavSettings.csv in place.
			destPath = My.Application.Info.DirectoryPath & "\" & DATA_BASE_FOLDER_NAME & "\Conditions.csv"
			dirpath = directory & "\Conditions.csv"

			FileCopy(destPath, dirpath)

			destPath = My.Application.Info.DirectoryPath & "\" & DATA_BASE_FOLDER_NAME & "\MyCondSet.csv"
			dirpath = directory & "\MyCondSet.csv"

			FileCopy(destPath, dirpath)

			destPath = My.Application.Info.DirectoryPath & "\" & DATA_BASE_FOLDER_NAME & "\OutputConditionNameData.csv"
			dirpath = directory & "\OutputConditionNameData.csv"

			FileCopy(destPath, dirpath)

			fileName = Dir(CFGFileData.Config.SeriesName, FileAttribute.Directory)
			destPath = My.Application.Info.DirectoryPath & "\" & DATA_BASE_FOLDER_NAME & "\FavSettings.csv"
			dirpath = directory & "\FavSettings.csv"

			FileCopy(destPath, dirpath)
		End If

	End Sub

	''' <summary>
	''' Copies the machine defaults from the config record into the caller's settings record.
	''' SetINIFileData is passed ByRef, so the caller's structure is changed, while ReadCFGFileData
	''' is a ByVal copy. The configured Origin seeds three separate settings. The port type is
	''' chosen from the first True flag in the order serial, Ethernet, USB. For example, with both
	''' the serial and Ethernet flags True the result is "Serial", and with no flag set it also
	''' falls back to "Serial".
	''' </summary>
	Public Sub SetINIReadCFGData(ByRef SetINIFileData As StrIniFileData, ByVal ReadCFGFileData As StrCfgFileData)


		'CAMLINK Out Put Size
		SetINIFileData.Plotter.UserWidth = ReadCFGFileData.Config.Width
		SetINIFileData.Plotter.UserHeight = ReadCFGFileData.Config.Height
		SetINIFileData.Plotter.Origin = ReadCFGFileData.Config.Origin
		' The same origin value becomes the default end-head location and the default edge corner,
		' so those settings start out consistent with the plotter origin.
		SetINIFileData.OutputSetting.EndHeadLocate = ReadCFGFileData.Config.Origin
		SetINIFileData.OutputSetting.EdgeCorner = ReadCFGFileData.Config.Origin

		'Serial Config
		SetINIFileData.Communication.Baudrate = ReadCFGFileData.Config.DefaultBaudrate
		SetINIFileData.Communication.DataBit = ReadCFGFileData.Config.DefaultDatabit
		SetINIFileData.Communication.StopBit = ReadCFGFileData.Config.DefaultStopbit
		SetINIFileData.Communication.Parity = ReadCFGFileData.Config.DefaultParity
		SetINIFileData.Communication.HandShake = ReadCFGFileData.Config.DefaultHandshake

		'Communication Type
		If ReadCFGFileData.Config.SerialCommunication = True Then
			'RS232C
			SetINIFileData.Communication.PortType = "Serial"
			SetINIFileData.Communication.ComIPAddressFlag = False
			' PortName is cleared in every branch so that a port name from a previous machine does
			' not carry over.
			SetINIFileData.Communication.PortName = ""
		ElseIf ReadCFGFileData.Config.EthernetCommunication = True Then
			' Unlike the other branches, the LAN branch leaves ComIPAddressFlag at whatever value
			' it already held.
			SetINIFileData.Communication.PortType = "LAN"
			SetINIFileData.Communication.PortName = ""
		ElseIf ReadCFGFileData.Config.USBCommunication = True Then
			'USB
			SetINIFileData.Communication.PortType = "USB"
			SetINIFileData.Communication.ComIPAddressFlag = False
			SetINIFileData.Communication.PortName = ""
		Else
			'Other
			SetINIFileData.Communication.PortType = "Serial"
			SetINIFileData.Communication.ComIPAddressFlag = False
			SetINIFileData.Communication.PortName = ""
		End If

	End Sub

	''' <summary>
	''' Runs the save steps used at shutdown. It fills empty path settings with the document folder,
	''' writes the INI file, and then writes the backup when DBbackup is set. Any runtime error
	''' jumps to L0, skips the remaining steps, and shows the error description together with a
	''' resource text.
	''' </summary>
	Sub CAMLINK_end()

		On Error GoTo L0

		'IniFile Write
		'2020.01.17 Start
		If INIFileData.Other.DXFPath = "" Then
			' An empty DXFPath is replaced so that the key INIFileWrite saves points to a usable
			' folder.
			INIFileData.Other.DXFPath = EsMyDocFolder
		End If
		' EsHPGLPath receives the same default, although it is not among the keys that
		' INIFileWrite writes.
		If EsHPGLPath = "" Then
			EsHPGLPath = EsMyDocFolder
		End If
		If INIFileData.Other.MDTPath = "" Then
			INIFileData.Other.MDTPath = EsMyDocFolder
		End If
		' The INI file is written only after the defaults above have been applied, so the
		' defaulted paths are the ones that get saved.
		INIFileWrite()
		'2020.01.17 End

		'IniFile Backup File Write
		If DBbackup = True Then
			DBbackupExe(True)
		End If

		' Exit Sub keeps the normal path from falling through into the error handler.
		Exit Sub

L0:
		MsgBox(Err.Description & vbLf & vbCr & My.Resources.str1141, , )

	End Sub

	''' <summary>
	''' Scans jele3 entries from 1 to UBound(UNewfig) and returns True as soon as an entry has
	''' Delete = 0. It returns False when no such entry exists or when the upper bound is below 1.
	''' Index 0 is never checked. For example, with an upper bound of 3, jele3(1).Delete = 1 and
	''' jele3(2).Delete = 0, the result is True after two passes. jele3 must have at least as many
	''' entries as UNewfig.
	''' </summary>
	Public Function CheckFig() As Boolean

		Dim AllDeleteFlag As Boolean
		' Because the index is a Short, the loop bound cannot exceed 32767.
		Dim i As Short

		AllDeleteFlag = False

		'UBound = Formの数
		For i = 1 To UBound(UNewfig)

			'Form 数分、jele3に表示対象になっているデータがない場合は、終了
			If jele3(i).Delete = 0 Then
				AllDeleteFlag = True

				Exit For
			End If

		Next

		CheckFig = AllDeleteFlag

	End Function


	''' <summary>
	''' Draws a red dashed crosshair through the point (x, y), given in millimetres, into the
	''' LineBox image of the form selected by Eizumenid. Clearing the image first erases the
	''' previous crosshair, so only one pair of lines is visible at a time. x and y are declared
	''' ByRef but are only read.
	''' </summary>
	Public Sub CursolMove(ByRef x As Single, ByRef y As Single)

		Dim fm As Form1
		Dim dpen1 As System.Drawing.Pen
		Dim LineBoxLib As System.Drawing.Graphics

		fm = UNewfig(Eizumenid)
		'DrawWidthは影響しないんじゃあ
		dpen1 = New Pen(fm.ForeColor)
		dpen1.Color = Color.Red
		dpen1.DashStyle = Drawing2D.DashStyle.Dash    '破線

		' Drawing goes into the bitmap held by LineBox rather than onto the screen. LineBox.Image
		' must already be set, or FromImage throws.
		LineBoxLib = Graphics.FromImage(fm.LineBox.Image)
		' Clearing to Transparent removes the earlier lines while still letting the content
		' beneath the picture box show through.
		LineBoxLib.Clear(Color.Transparent)

		' The horizontal line spans the full client width at y, converted from millimetres to
		' pixels. The vertical line below spans the full height at x.
		LineBoxLib.DrawLine(dpen1, 0.0F, CSng(VB6Compatibility.ToPixelsY(y, VB6Compatibility.ScaleMode.Millimeters)), CSng(fm.ClientSize.Width), CSng(VB6Compatibility.ToPixelsY(y, VB6Compatibility.ScaleMode.Millimeters)))
		LineBoxLib.DrawLine(dpen1, CSng(VB6Compatibility.ToPixelsX(x, VB6Compatibility.ScaleMode.Millimeters)), 0.0F, CSng(VB6Compatibility.ToPixelsX(x, VB6Compatibility.ScaleMode.Millimeters)), CSng(fm.ClientSize.Height))
		' Reassigning the same image to the property makes the PictureBox redraw, so the new lines
		' appear on screen.
		fm.LineBox.Image = fm.LineBox.Image
		fm = Nothing

		' The pen and the Graphics object are released here, while the bitmap remains owned by
		' LineBox.
		dpen1.Dispose()
		LineBoxLib.Dispose()

	End Sub

End Module
