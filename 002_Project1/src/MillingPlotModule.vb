' Converts plot element data into milling-machine commands by a round trip through the
' MgDataAccess native library. Element data is written to a temporary input file and imported into
' a library document with MgImCLToMIF. Cut conditions and plot settings are then built from the
' current condition tables and registered, and the document is exported to a temporary output
' file. That output is split into command chunks that PlotCtrl sends. MGLInfo, ESDocIndex and
' ElMgPltFile are shared module state, so an import must run before any export: the export reads
' the document index that the first import stores.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.IO

Module MillingPlotModule
    ''' <summary>
    ''' Passed as the extract flag to MgImCLToMIF so the import adds to the document in ESDocIndex
    ''' instead of creating a new one; ImportPlotToMIF uses it only for group indexes above 1.
    ''' </summary>
    Public Const kAddDoc As Short = 1
    ''' <summary>
    ''' Byte length of each tool name buffer; both the MgMGLINFO constructor and the SizeConst on
    ''' MgMIFTOOLINFO use it, so the managed array matches the marshalled size.
    ''' </summary>
    Public Const kMIFToolNameLength As Integer = 64
    ''' <summary>
    ''' Equals the SizeConst of tMIFToolList; MGLInfo is built with 29, and the constructor
    ''' allocates len + 1, which gives these 30 entries.
    ''' </summary>
    Public Const kMIFToolListNum As Integer = 30

    Public Const kCLMilling As Short = 0

    Public Const kPlotSelectCondition As Short = 3

    ''' <summary>
    ''' CreateCutCondition copies these plot settings into MGLInfo before every export; kStepSize is
    ''' also passed to each import.
    ''' </summary>
    Public Const kMaxDistance As Double = 31000
    Public Const kFlatness As Double = 0.03
    Public Const kStepSize As Double = 0.025
    Public Const kDrawLine As Short = 0
    Public Const kDrawSpline As Short = 3

    Public Const kCLRouterCutConditionName As String = "CLRouterCutCondition"
    Public Const kCLImportPlotFileLayerName As String = "CLPlotFileLayer"

    ''' <summary>
    ''' Both files live in the folder from GetFileFullPath. The input file is rewritten for each
    ''' group and deleted after a successful import. The output file is deleted at the start of each
    ''' export and again at the end of PlotToMilling.
    ''' </summary>
    Public Const MgPltInFile As String = "MillingImPlot.tmp"
    Public Const MgPltOutFile As String = "MillingExPlot.tmp"

    ''' <summary>
    ''' Settings block shared by all export calls; CreateCutCondition refills it before each
    ''' conversion, and its tool list is sized for marshalling through the constructor.
    ''' </summary>
    Public MGLInfo As MgMGLINFO = New MgMGLINFO(29)

    ''' <summary>
    ''' Every caller treats a nonzero result as failure. sDocIndex is ByRef so the library can
    ''' return the index of a newly created document; a constant passed to the ByRef rStepSize is
    ''' copied, so kStepSize itself cannot change.
    ''' </summary>
    Declare Function MgImCLToMIF Lib "MgDataAccess" ( _
         ByVal fileName As String, _
         ByVal sExtractAttr As Short, _
         ByRef sDocIndex As Short, _
         ByRef rStepSize As Double, _
         ByVal layerName As String) As ULong

    ''' <summary>
    ''' Writes the milling plot output for document sDocIndex to fileName, using the settings in
    ''' tMGLInfo; zero means success.
    ''' </summary>
    Declare Function MgExCLMillingToMGL Lib "MgDataAccess" ( _
        ByVal fileName As String, _
        ByVal sDocIndex As Short, _
        ByVal tMGLInfo As MgMGLINFO) As ULong

    ''' <summary>
    ''' Receives a pointer to a contiguous block of MgCLCUTCONDITION records, and in size the number
    ''' of records rather than a byte count, as CreateCutCondition passes tCutCondition.Length.
    ''' </summary>
    Declare Function MgCLSetCutCondition Lib "MgDataAccess" ( _
        ByVal pMediaName As String, _
        ByVal cutConditionPtr As IntPtr, _
        ByVal size As Integer) As ULong

    Declare Function MgInitializeHatchingInfo Lib "MgDataAccess" ( _
            ByVal tMgHatchingInfo As MgHatchingInfo) As UInteger

    ''' <summary>
    ''' Builds hatching in the document before conversion; ExportMIFToPlot calls it only when
    ''' hatching is enabled in the current condition set.
    ''' </summary>
    Declare Function MgExCLCreateHatching Lib "MgDataAccess" ( _
           ByVal sDocIndex As Short, _
           ByVal tMGLInfo As MgMGLINFO) As UInteger

    Public EfMillingModel As Boolean

    ''' <summary>
    ''' File number of the open input plot file, taken from FreeFile by the plot loops and by
    ''' FileOpenMgPltInFile, and closed by those loops or by FileCloseMgPltInFile.
    ''' </summary>
    Public ElMgPltFile As Integer
    ''' <summary>
    ''' Document index returned by the first import of a run and reused by later imports and by
    ''' every export.
    ''' </summary>
    Public ESDocIndex As Short

    ''' <summary>
    ''' Filled with fixed values by CreateHatchingCondition.
    ''' </summary>
    Public tMgHatchingInfo As MgHatchingInfo = New MgHatchingInfo()
    Public MillingCutCondisionOutput As Boolean = False

    ''' <summary>
    ''' Imports the input plot file into the library document on a layer for this group. Returns
    ''' False, the Boolean default, if the file is missing or the library fails. Group 1 or lower
    ''' creates a new document. Higher groups add to the one already in ESDocIndex.
    ''' </summary>
    Public Function ImportPlotToMIF(pGroupIndex As Short) As Boolean
        Dim ReturnValue As ULong
        Dim sPlotFileWithPath As String
        Dim sAddDocFlag As Short
        Dim sNowAddDocIndex As Short

        ' Group 3, for example, goes on layer "CLPlotFileLayer3".
        Dim sLayerName As String = kCLImportPlotFileLayerName & pGroupIndex.ToString()

        sAddDocFlag = 0
        sNowAddDocIndex = 0
        sPlotFileWithPath = GetFileFullPath(MgPltInFile)

        If Not File.Exists(sPlotFileWithPath) Then
            Exit Function
        End If

        ' The add flag and the existing index are passed together; for a new document both stay 0
        ' and the library fills in the index.
        If pGroupIndex > 1 Then
            sAddDocFlag = kAddDoc
            sNowAddDocIndex = ESDocIndex
        End If

        ReturnValue = MgImCLToMIF(sPlotFileWithPath, sAddDocFlag, sNowAddDocIndex, kStepSize, sLayerName)

        If ReturnValue <> 0 Then
            Exit Function
        End If

        ' The file is deleted only after a successful import, so after a failure it stays on disk.
        File.Delete(sPlotFileWithPath)

        ' Only a newly created document replaces ESDocIndex; adding to a document keeps the index
        ' from the first group.
        If sAddDocFlag <> kAddDoc Then
            ESDocIndex = sNowAddDocIndex
        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes the milling output file from the document in ESDocIndex. It first rebuilds and
    ''' registers the cut conditions, then generates hatching if that is on, then converts. It
    ''' returns True only when every call succeeds and the output file exists afterwards.
    ''' </summary>
    Public Function ExportMIFToPlot(Optional pRetry As Boolean = False) As Boolean
        Dim ReturnValue As ULong
        Dim sPlotFileWithPath As String

        sPlotFileWithPath = GetFileFullPath(MgPltOutFile)

        ' Removes any previous output so the existence check at the end reflects this conversion
        ' only.
        If File.Exists(sPlotFileWithPath) Then
            File.Delete(sPlotFileWithPath)
        End If

        If Not CreateCutCondition(kCLRouterCutConditionName, pRetry) Then
            Exit Function
        End If

        If NowCutCondition_grdCondSet.mHatchingSetFlag = True Then
            ReturnValue = MgExCLCreateHatching(ESDocIndex, MGLInfo)
            If ReturnValue <> 0 Then
                Exit Function
            End If
        End If
        ReturnValue = MgExCLMillingToMGL(sPlotFileWithPath, ESDocIndex, MGLInfo)

        If ReturnValue <> 0 Then
            Exit Function
        End If

        ' A zero return is not enough on its own; the file must also have been produced.
        If Not File.Exists(sPlotFileWithPath) Then
            Exit Function
        End If

        Return True

    End Function

    ''' <summary>
    ''' Removes at most one trailing backslash from the documents folder before joining, so a folder
    ''' of "D\" or "D" both give "D\MillingImPlot.tmp".
    ''' </summary>
    Public Function GetFileFullPath(pFileName As String) As String
        Dim sMyDocFolder As String

        sMyDocFolder = EsMyDocFolder

        If Right(sMyDocFolder, 1) = "\" Then
            sMyDocFolder = Left(sMyDocFolder, Len(sMyDocFolder) - 1)
        End If

        GetFileFullPath = sMyDocFolder & "\" & pFileName
    End Function

    ''' <summary>
    ''' Fills MGLInfo from the current condition set and builds one MgCLCUTCONDITION record per cut
    ''' pass. The records are copied into unmanaged memory and registered under pMediaNmae. Returns
    ''' True only if the library accepts them.
    ''' </summary>
    Private Function CreateCutCondition(ByRef pMediaNmae As String, pRetry As Boolean) As Boolean
        Dim tCutCondition() As MgCLCUTCONDITION
        Dim lCnt As Integer
        Dim lSize As Integer
        Dim pWritePtr As IntPtr
        Dim pCutCondition As IntPtr
        Dim lCondIndex As Integer = 0
        Dim lCutIndex As Integer = 0
        Dim lCondCount As Integer = 0
        Dim bToolNo() As Byte
        Dim sCutterRow As Short
        Dim fRouterOffset As Single
        Dim sToolSP As Short

        ReDim tCutCondition(0)

        MGLInfo.sPlotterType = kCLMilling
        MGLInfo.sConditionPlot = kPlotSelectCondition
        MGLInfo.rMaxDistance = kMaxDistance
        MGLInfo.rFlatness = kFlatness
        MGLInfo.rStepSize = kStepSize
        MGLInfo.sApproximateType = kDrawLine

        ' SelMediaName is a 256-byte zero-filled buffer; only the name's bytes are copied, so the
        ' bytes after it stay zero.
        Dim bMediaName() As Byte = System.Text.Encoding.Default.GetBytes(kCLRouterCutConditionName)
        Array.Copy(bMediaName, MGLInfo.SelMediaName, bMediaName.Length)

        ' Drilling turns off micro joints, outside use and start/end optimization; otherwise they
        ' come from the condition set.
        If Not NowCutCondition_grdCondSet.mDrillFlag Then
            MGLInfo.bMicroJoint = CInt(NowCutCondition_grdCondSet.mJointSetFlag)
            MGLInfo.rJointLength = NowCutCondition_grdCondSet.mJointL
            MGLInfo.rJointHeight = NowCutCondition_grdCondSet.mJointH
            If NowCutCondition_grdCondSet.mJointPause Then
                MGLInfo.bPause = 1
            Else
                MGLInfo.bPause = 0
            End If
            MGLInfo.bUseOutside = CInt(NowCutCondition_grdCondSet.mUseOutFlag)
            MGLInfo.sJointNum = NowCutCondition_grdCondSet.mJointNum
            MGLInfo.bMillingOptimization = CInt(NowCutCondition_grdCondSet.mAdStEndFlag)
        Else
            MGLInfo.bMicroJoint = 0
            MGLInfo.bUseOutside = 0
            MGLInfo.bMillingOptimization = 0
        End If

        ' This block runs on every call, so the fields it sets replace those set just above. With
        ' hatching on, micro joints and optimization are cleared, but outside use is still copied.
        If Not NowCutCondition_grdCondSet.mHatchingSetFlag Then
            MGLInfo.bMicroJoint = CInt(NowCutCondition_grdCondSet.mJointSetFlag)
            MGLInfo.rJointLength = NowCutCondition_grdCondSet.mJointL
            MGLInfo.rJointHeight = NowCutCondition_grdCondSet.mJointH
            If NowCutCondition_grdCondSet.mJointPause Then
                MGLInfo.bPause = 1
            Else
                MGLInfo.bPause = 0
            End If
            MGLInfo.bUseOutside = CInt(NowCutCondition_grdCondSet.mUseOutFlag)
            MGLInfo.sJointNum = NowCutCondition_grdCondSet.mJointNum
            MGLInfo.bMillingOptimization = CInt(NowCutCondition_grdCondSet.mAdStEndFlag)
            MGLInfo.bHatching = CInt(NowCutCondition_grdCondSet.mHatchingSetFlag)
            MGLInfo.rHatchSpace = NowCutCondition_grdCondSet.mHatchSpace
            MGLInfo.rHatchType = NowCutCondition_grdCondSet.mHatchType
            ' A mHatchRemain of -1, the value of True in VB, is sent as 1; any other value is sent
            ' as 0.
            If NowCutCondition_grdCondSet.mHatchRemain = -1 Then
                MGLInfo.bHatchRemain = 1
            Else
                MGLInfo.bHatchRemain = 0
            End If
        Else
            MGLInfo.bMicroJoint = 0
            MGLInfo.bUseOutside = CInt(NowCutCondition_grdCondSet.mUseOutFlag)
            MGLInfo.bMillingOptimization = 0
            MGLInfo.bHatching = CInt(NowCutCondition_grdCondSet.mHatchingSetFlag)
            MGLInfo.rHatchSpace = NowCutCondition_grdCondSet.mHatchSpace
            MGLInfo.rHatchType = NowCutCondition_grdCondSet.mHatchType
            If NowCutCondition_grdCondSet.mHatchRemain = -1 Then
                MGLInfo.bHatchRemain = 1
            Else
                MGLInfo.bHatchRemain = 0
            End If
        End If

        ' NowCondition ends at the first entry whose PenNo is 0, so that entry must exist;
        ' lCondCount gives the number of conditions before it.
        Do While NowCondition(lCondCount).PenNo <> 0
            lCondCount += 1
        Loop

        Do While NowCondition(lCondIndex).PenNo <> 0
            ' Each condition yields Number passes; two conditions with Number 2 and 1 give three
            ' records without retry.
            For lCnt = 1 To NowCondition(lCondIndex).Number
                ' On retry the array is reset to one element on every pass and lCutIndex stays 0,
                ' so only the last pass built is registered.
                If Not pRetry Then
                    ' sToolNo is given 32 bytes, the SizeConst of the structure, and ReDim
                    ' Preserve keeps earlier records.
                    ReDim Preserve tCutCondition(lCutIndex)
                    ReDim Preserve tCutCondition(lCutIndex).sToolNo(31)
                Else
                    ReDim tCutCondition(0)
                    ReDim tCutCondition(0).sToolNo(31)
                End If

                ' The tool number is stored as text, such as "12", in the zero-padded sToolNo
                ' bytes.
                sToolSP = getToolSPFromResID(NowCondition(lCondIndex).PenNo)
                bToolNo = System.Text.Encoding.Default.GetBytes(sToolSP.ToString())
                Array.Copy(bToolNo, tCutCondition(lCutIndex).sToolNo, bToolNo.Length)

                If CFGFileData.Tool.UnitSelect Then
                    tCutCondition(lCutIndex).sUnit = NowCondition(lCondIndex).UnitNo
                End If

                ' A negative speed leaves bValidSpeed at 0; otherwise it is scaled, so 250 is sent
                ' as 25.
                If NowCondition(lCondIndex).Speed >= 0 Then
                    tCutCondition(lCutIndex).bValidSpeed = 1
                    tCutCondition(lCutIndex).rSpeed = NowCondition(lCondIndex).Speed * 0.1
                End If

                ' A value of 12500 becomes 12.5, and CShort rounds that to even, giving 12.
                If NowCondition(lCondIndex).Rpm >= 0 Then
                    tCutCondition(lCutIndex).bValidRpm = 1
                    tCutCondition(lCutIndex).sRpm = CShort(NowCondition(lCondIndex).Rpm / 1000)
                End If

                tCutCondition(lCutIndex).bValidZAjust = 1
                ' The Z adjustment is always marked valid and is the work thickness plus the
                ' condition's CutDown.
                tCutCondition(lCutIndex).rZAdjustment = NowCutCondition_grdCondSet.WorkThickness + NowCondition(lCondIndex).CutDown

                If Not NowCondition(lCondIndex).ZSpeed < 0 Then
                    tCutCondition(lCutIndex).bValidZSpeed = 1
                    tCutCondition(lCutIndex).sZSpeed = NowCondition(lCondIndex).ZSpeed
                End If

                tCutCondition(lCutIndex).bCutDirection = NowCondition(lCondIndex).CutDir
                tCutCondition(lCutIndex).rThickness = NowCutCondition_grdCondSet.WorkThickness

                ' The router offset is read from the diameter column of the cutter's row in the
                ' CondSet grid. This moves that grid's current cell; a cutter that is not found
                ' gives -1.
                sCutterRow = FindCutter(NowCondition(lCondIndex).CutNo)
                If sCutterRow = -1 Then
                    fRouterOffset = -1
                Else
                    My.Forms.CondSet.grdPEN.CurrentCell = My.Forms.CondSet.grdPEN(My.Forms.CondSet.grdPEN_DIAMETER_Column.Index, sCutterRow)
                    fRouterOffset = Val(My.Forms.CondSet.grdPEN.CurrentCell.Value)
                End If

                ' With finish cutting, every condition except the last gets twice the finish
                ' offset added: a diameter of 6 and an offset of 0.5 give 7, and the last
                ' condition keeps 6.
                If NowCutCondition_grdCondSet.mFinishCutFlag Then
                    If Not lCondIndex = lCondCount - 1 Then
                        fRouterOffset += NowCutCondition_grdCondSet.mFinishOffset * 2
                    End If
                End If

                ' A negative offset leaves bValidRouter at 0.
                If fRouterOffset >= 0 Then
                    tCutCondition(lCutIndex).bValidRouter = 1
                    tCutCondition(lCutIndex).rRouterOffset = fRouterOffset
                End If

                If Not pRetry Then
                    lCutIndex += 1
                End If
            Next

            lCondIndex += 1

            ' In trace output mode only the first condition is turned into records.
            If TraceOutputMode Then
                Exit Do
            End If
        Loop

        ' Records are written back to back in one block of lSize times the count, which matches
        ' what MgCLSetCutCondition is given.
        lSize = Marshal.SizeOf(tCutCondition(0))
        pCutCondition = Marshal.AllocHGlobal(lSize * tCutCondition.Length)
        pWritePtr = pCutCondition

        For lCnt = 0 To tCutCondition.Length - 1
            Marshal.StructureToPtr(tCutCondition(lCnt), pWritePtr, False)
            pWritePtr = IntPtr.Add(pWritePtr, lSize)
        Next

        ' The block is freed on both the failure and success paths.
        If MgCLSetCutCondition(pMediaNmae, pCutCondition, tCutCondition.Length) <> 0 Then
            Marshal.FreeHGlobal(pCutCondition)
            Exit Function
        End If

        Marshal.FreeHGlobal(pCutCondition)

        Return True

    End Function

    ''' <summary>
    ''' Resets tMgHatchingInfo through the library, then overwrites selected fields with fixed
    ''' values; it writes only that global and returns True.
    ''' </summary>
    Private Function CreateHatchingCondition(ByRef pMediaNmae As String, pRetry As Boolean) As Boolean
        MgInitializeHatchingInfo(tMgHatchingInfo)

        tMgHatchingInfo.dHatchingDistance = 5
        tMgHatchingInfo.dHatchingOffset = 5
        tMgHatchingInfo.dStartOffset = 0
        tMgHatchingInfo.dEndOffset = 0
        tMgHatchingInfo.dHatchingAngle = 4.71238899230957
        tMgHatchingInfo.bMirror = 0
        tMgHatchingInfo.bHolePermit = -1
        tMgHatchingInfo.sHatchingRule = 0

        Return True
    End Function

    ''' <summary>
    ''' Sequential layout passed to the export calls; field order and the two fixed-size arrays must
    ''' match the library's structure.
    ''' </summary>
    Public Structure MgMGLINFO

        Public sApproximateType As Short
        Public sPlotterType As Short
        Public sCommandType As Short
        Public bMirror As Integer
        Public bCutFrame As Integer
        Public bOriginLock As Integer
        Public rRotate As Double
        Public rFrameMarginW As Double
        Public rFrameMarginH As Double
        Public rHorizontalMag As Double
        Public rVerticalMag As Double
        Public rHorizontalOrigin As Double
        Public rVertivalOrigin As Double
        Public bCutMark As Integer
        Public rMarkSize As Double
        Public rTileMargin As Double
        Public tPlotterOrigin As MgPOINT
        Public tPlotterMax As MgPOINT
        Public rStepSize As Double
        Public bSort As Integer
        Public bSortEach As Integer
        Public bSheetFeed As Integer
        Public bPrvMisCrct As Integer
        Public bHeadMove As Integer
        Public rHeadMoveWidth As Double
        Public rHeadMoveHeight As Double
        Public bOriginUpdate As Integer
        Public bOptimaize As Integer
        Public bOptimaizeDirection As Integer
        Public bMicroJoint As Integer
        Public rJointLength As Double
        Public rJointHeight As Double
        Public bPause As Integer
        Public bHatching As Integer
        Public rHatchSpace As Double
        Public rHatchType As Integer
        Public bHatchRemain As Integer
        Public bDefault As Integer
        Public bUseOutside As Integer
        Public sJointNum As Short
        Public bMillingOptimization As Integer
        Public bBeforeVacuumOn As Integer
        Public bAfterVacuumOff As Integer
        Public rMaxDistance As Double
        Public rFlatness As Double
        Public sConditionPlot As Short

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)>
        Public SelMediaName As Byte()

        Public sDefToolNo As Short
        Public sDefSpeed As Short
        Public rDefSpeed As Double
        Public sDefPress As Short
        Public rDefOffset As Double
        Public sToolType As Short
        Public dDocDummyOffsetLeft As Double
        Public dDocDummyOffsetTop As Double
        Public dDocDummyOffsetBottom As Double
        Public dDocDummyOffsetRight As Double

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=30)>
        Public tMIFToolList As MgMIFTOOLINFO()

        Public bIdCutDummyOn As Integer
        Public bManualTomboSerch As Integer
        Public rManualTomboRotate As Double
        Public rManualTomboScaleX As Double
        Public rManualTomboScaleY As Double
        Public rManualTomboOriginX As Double
        Public rManualTomboOriginY As Double
        Public bRepeatCreasingTool As Integer

        ''' <summary>
        ''' A parameterless New would leave both arrays Nothing; this constructor sizes them, and
        ''' each tool name, to their SizeConst lengths.
        ''' </summary>
        Public Sub New(ByVal len As Integer)
            SelMediaName = New Byte(256 - 1) {}
            tMIFToolList = New MgMIFTOOLINFO((len + 1) - 1) {}
            For i As Integer = 0 To tMIFToolList.Length - 1
                tMIFToolList(i).cMIFToolName = New Byte(kMIFToolNameLength - 1) {}
            Next
        End Sub

    End Structure

    Public Structure MGMIFMATRIX
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double
        Dim tx As Double
        Dim ty As Double
    End Structure

    ''' <summary>
    ''' Each bValid flag tells the library whether the matching value is set; CreateCutCondition
    ''' leaves a flag at 0 when the source value is negative or missing.
    ''' </summary>
    Public Structure MgCLCUTCONDITION
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=32)>
        Dim sToolNo() As Byte
        Dim bValidSpeed As Integer
        Dim rThickness As Double
        Dim rSpeed As Double
        Dim bCutDirection As Integer
        Dim bValidRpm As Integer
        Dim bValidZAjust As Integer
        Dim bValidZSpeed As Integer
        Dim bValidRouter As Integer
        Dim sRpm As Short
        Dim rZAdjustment As Double
        Dim sZSpeed As Short
        Dim rRouterOffset As Double
        Dim sUnit As Short
    End Structure

    Public Structure MgHatchingInfo
        Dim dHatchingDistance As Double
        Dim dStartOffset As Double
        Dim dEndOffset As Double
        Dim dHatchingAngle As Double
        Dim dHatchingOffset As Double
        Dim tMatrix As MGMIFMATRIX
        Dim bMirror As Integer
        Dim bHolePermit As Integer
        Dim bOverPermit As Integer
        Dim sHatchingRule As Integer
        Dim dFrameOffset As Double
        Dim bOpenPathHatching As Integer
        Dim bOpenPathFrameOffset As Integer
        Dim bSetStartEndOffset As Integer
        Dim dHatchingLineConnectLim As Double
        Dim dHatchingAccelDist As Double
        Dim dHatchingDecelDist As Double
        Dim sHatchingCutOderRule As Integer
        Dim dSortMeshX As Double
        Dim dSortMeshY As Double
        Dim dBoundingBoxConnectLimX As Double
        Dim dBoundingBoxConnectLimY As Double
        Dim sLogFolderPath As String
    End Structure

    Public Structure MgMIFTOOLINFO
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=kMIFToolNameLength)>
        Dim cMIFToolName() As Byte
        Dim sMIFToolNum As Short
    End Structure

    Public Structure MgPOINT

        Public rx As Double
        Public ry As Double

    End Structure

    ''' <summary>
    ''' Plots group by group. For each group it writes the elements to the input file, imports them
    ''' as a new document, exports, splits the output and sends every chunk. It loops until
    ''' ElGroupAdr becomes zero. Cancelling returns True; a failed element, import or export returns
    ''' False.
    ''' </summary>
    Public Function SerialPlotToMilling(Optional pRetry As Boolean = False) As Boolean
        Dim i As Short

        Dim sPlotOutFileWithPath As String
        Dim sPlotOutFileMolded() As String
        Dim sPlotSendData As String

        SerialPlotToMilling = False

        lMimCounter = 0

        ' Starts from the first group in the drawing data memory.
        ElGroupAdr = EtDataMemAdr.Sog

        Do
            'GroupCheck
            CutterBreakCheck()

            'Get Next Data
            GetGroupData()

            ElMimAdr = EtDrawDataGroup.Lpstart
            lNowMimAdr = ElMimAdr

            ElMgPltFile = FreeFile()
            FileOpen(ElMgPltFile, GetFileFullPath(MgPltInFile), OpenMode.Output)

            For i = 1 To EtDrawDataGroup.uiCount

                ElNowMimCounter = i

                GetHeaderData()

                ErEndX = 99999999.9999#
                ErEndY = 99999999.9999#
                EfHeizukeiStart = True

                ' ElSkipMimCounts advances the loop counter. At i = 3 with a skip of 2, elements 4
                ' and 5 are passed over, and if i passes uiCount no element is plotted.
                i = CShort(i + ElSkipMimCounts)

                If Not i > EtDrawDataGroup.uiCount Then
                    ElDataAdr = EtDrawDataHeader.Lpstart

                    If Not PlotElementToMilling() Then
                        FileClose(ElMgPltFile)
                        Exit Function
                    End If
                End If

                ' Cancelling counts as success, but the input file is closed without being
                ' imported.
                If EfPlotCancel Then
                    SerialPlotToMilling = True
                    FileClose(ElMgPltFile)
                    Exit Function
                End If
            Next

            FileClose(ElMgPltFile)

            ' Always group 1, so each group is imported into a fresh document and exported on its
            ' own.
            If Not ImportPlotToMIF(1) Then
                Exit Function
            End If

            If Not ExportMIFToPlot(pRetry) Then
                Exit Function
            End If

            sPlotOutFileWithPath = GetFileFullPath(MgPltOutFile)

            sPlotOutFileMolded = PlotFileMolding(sPlotOutFileWithPath)

            For Each sPlotSendData In sPlotOutFileMolded

                EsComBuf = sPlotSendData
                Call PlotCtrl(EsComBuf)

                If EfPlotCancel Then
                    SerialPlotToMilling = True
                    Exit Function
                End If
                ' Lets pending window messages run between sends.
                System.Windows.Forms.Application.DoEvents()
            Next
        Loop Until ElGroupAdr.Equals(IntPtr.Zero)

        SerialPlotToMilling = True

    End Function

    ''' <summary>
    ''' Imports every group into one document, then exports and sends once. The cutter break check
    ''' runs only once, before the first group. Cancelling returns True; failures return False.
    ''' </summary>
    Public Function PallaPlotToMilling() As Boolean
        Dim i As Short
        Dim sGroupIndex As Short

        Dim sPlotOutFileWithPath As String
        Dim sPlotOutFileMolded() As String
        Dim sPlotSendData As String

        PallaPlotToMilling = False

        lMimCounter = 0
        sGroupIndex = 0
        ElGroupAdr = EtDataMemAdr.Sog

        CutterBreakCheck()

        Do
            'Get Next Data
            GetGroupData()

            ElMimAdr = EtDrawDataGroup.Lpstart
            lNowMimAdr = ElMimAdr

            ElMgPltFile = FreeFile()
            FileOpen(ElMgPltFile, GetFileFullPath(MgPltInFile), OpenMode.Output)

            For i = 1 To EtDrawDataGroup.uiCount

                ElNowMimCounter = i

                GetHeaderData()

                ErEndX = 99999999.9999#
                ErEndY = 99999999.9999#
                EfHeizukeiStart = True

                i = CShort(i + ElSkipMimCounts)

                If Not i > EtDrawDataGroup.uiCount Then
                    ElDataAdr = EtDrawDataHeader.Lpstart

                    If Not PlotElementToMilling() Then
                        FileClose(ElMgPltFile)
                        Exit Function
                    End If
                End If

                If EfPlotCancel Then
                    PallaPlotToMilling = True
                    FileClose(ElMgPltFile)
                    Exit Function
                End If
            Next

            FileClose(ElMgPltFile)

            ' The first group gets index 1 and creates the document; later groups get 2, 3 and so
            ' on and are added to it.
            sGroupIndex += 1

            If Not ImportPlotToMIF(sGroupIndex) Then
                Exit Function
            End If

            If EfPlotCancel Then
                PallaPlotToMilling = True
                Exit Function
            End If

        Loop Until ElGroupAdr.Equals(IntPtr.Zero)

        If Not ExportMIFToPlot() Then
            Exit Function
        End If

        sPlotOutFileWithPath = GetFileFullPath(MgPltOutFile)

        sPlotOutFileMolded = PlotFileMolding(sPlotOutFileWithPath)

        For Each sPlotSendData In sPlotOutFileMolded

            EsComBuf = sPlotSendData
            Call PlotCtrl(EsComBuf)

            If EfPlotCancel Then
                PallaPlotToMilling = True
                Exit Function
            End If
            System.Windows.Forms.Application.DoEvents()
        Next

        PallaPlotToMilling = True

    End Function

    ''' <summary>
    ''' Reads the whole output file, splits it at ";" and regroups the commands into chunks for
    ''' sending. A chunk opened by a PU is closed by the next PD or the next PU. In trace mode JT
    ''' and VS are rebuilt from configured templates, DF is kept, and JZ, JW, JM and JV are dropped.
    ''' Commands are matched by substring anywhere in the text.
    ''' </summary>
    Private Function PlotFileMolding(sPlotOutFile As String) As String()
        Dim sPlotData(0) As String
        Dim sBuf As String
        Dim sPlotDataBuf As String
        Dim idx As Integer
        Dim sToolUnitRoad As String
        Dim Res_No As Short
        Dim Com(20) As String

        sPlotDataBuf = ""
        idx = 0

        Dim fs As StreamReader
        fs = New StreamReader(sPlotOutFile)
        sBuf = fs.ReadToEnd()
        fs.Close()
        Dim strList As String() = sBuf.Split(";")

        For Each getBuf As String In strList
            If (getBuf = "") Then
                ' 空のときは何もしない
            Else
                If TraceOutputMode = True Then
                    If Not getBuf.IndexOf("JT") < 0 Then
                        ' Com(0) starts the rebuilt command. For each later token, its first three
                        ' characters choose a substitution and the remaining characters are
                        ' appended, so a token "PEN,1" yields TraceSPID followed by ",1". Rebuilt
                        ' commands carry no ";".
                        Call GetToken(CFGFileData.Command.TOOLSET, "%", Com, Res_No)
                        sToolUnitRoad = Com(0)
                        For j As Short = 1 To Res_No - 1
                            Select Case Left(Com(j), 3)
                                Case "PEN"
                                    'カット工具ID->加工機用番号変換
                                    sToolUnitRoad &= CFGFileData.Config.TraceSPID
                                Case "UNT"
                                    'レーザ工具ID->加工機用番号変換
                                    sToolUnitRoad &= CFGFileData.Config.TraceUnitID
                            End Select
                            sToolUnitRoad += Right(Com(j), (Len(Com(j)) - 3))
                        Next
                        ReDim Preserve sPlotData(idx)
                        sPlotData(idx) = sToolUnitRoad
                        idx += 1
                        Continue For
                    ElseIf Not getBuf.IndexOf("VS") < 0 Then
                        ' For Scm the INI trace speed is scaled by 0.1, so 300 becomes 30.
                        Call GetToken(CFGFileData.Command.SPEED, "%", Com, Res_No)
                        sToolUnitRoad = Com(0)

                        For j As Short = 1 To Res_No - 1
                            Select Case Left(Com(j), 3)
                                Case "Scm"
                                    'トレース速度をINIより取得
                                    sToolUnitRoad &= INIFileData.OutputSetting.TraceOutputSpeed * 0.1
                                Case "S02"
                                    'トレース機種で設定されている送り速度を設定
                                    '（追加変更：CFGにIDにて登録されている速度を設定)
                                    sToolUnitRoad += CFGFileData.Config.TraceSPID.ToString()
                            End Select
                            sToolUnitRoad += Right(Com(j), (Len(Com(j)) - 3))
                        Next
                        ReDim Preserve sPlotData(idx)
                        sPlotData(idx) = sToolUnitRoad
                        idx += 1
                        Continue For
                        'DF出力
                    ElseIf Not getBuf.IndexOf("DF") < 0 Then
                        ReDim Preserve sPlotData(idx)
                        sPlotData(idx) = getBuf
                        idx += 1
                        Continue For
                        'Nop
                    ElseIf Not getBuf.IndexOf("JZ") < 0 Then
                        Continue For
                        'CT
                    ElseIf Not getBuf.IndexOf("JW") < 0 Then
                        Continue For
                        'ﾐｼﾝ
                    ElseIf Not getBuf.IndexOf("JM") < 0 Then
                        Continue For
                        'ｲｼﾂﾞｸﾘ
                    ElseIf Not getBuf.IndexOf("JV") < 0 Then
                        Continue For
                    End If
                End If

                ' For "IN;PU0,0;PD1,1;PD2,2;" the chunks are "IN;", "PU0,0;PD1,1;" and "PD2,2;".
                If Not getBuf.IndexOf("PU") < 0 Then
                    If sPlotDataBuf.Length > 0 Then
                        ReDim Preserve sPlotData(idx)
                        sPlotData(idx) = sPlotDataBuf
                        idx += 1
                    End If

                    sPlotDataBuf = getBuf + ";"

                ElseIf Not getBuf.IndexOf("PD") < 0 Then
                    sPlotDataBuf += getBuf + ";"
                    ReDim Preserve sPlotData(idx)
                    sPlotData(idx) = sPlotDataBuf
                    idx += 1

                    sPlotDataBuf = ""
                Else
                    sPlotDataBuf += getBuf + ";"
                End If
            End If
        Next

        ' Text left after the last PD, such as trailing moves, becomes a final chunk.
        If sPlotDataBuf.Length > 0 Then

            ReDim Preserve sPlotData(idx)
            sPlotData(idx) = sPlotDataBuf

        End If

        ' If the file has no commands, the array still holds its one element, which is Nothing.
        PlotFileMolding = sPlotData

    End Function

    ''' <summary>
    ''' Opens the input plot file for callers that write elements themselves; FileCloseMgPltInFile
    ''' must follow to close and import it.
    ''' </summary>
    Public Function FileOpenMgPltInFile() As Boolean
        FileOpenMgPltInFile = False
        ElMgPltFile = FreeFile()
        FileOpen(ElMgPltFile, GetFileFullPath(MgPltInFile), OpenMode.Output)
        FileOpenMgPltInFile = True
    End Function

    ''' <summary>
    ''' Closes the file opened by FileOpenMgPltInFile and imports it as pGroupIndex, which follows
    ''' the same new-document or add rule as ImportPlotToMIF.
    ''' </summary>
    Public Function FileCloseMgPltInFile(pGroupIndex As Short) As Boolean
        FileCloseMgPltInFile = False

        FileClose(ElMgPltFile)

        If Not ImportPlotToMIF(pGroupIndex) Then
            Exit Function
        End If

        FileCloseMgPltInFile = True
    End Function

    ''' <summary>
    ''' Exports the current document and sends the chunks in batches of up to 50 per PlotCtrl call.
    ''' It deletes the output file only if the run is not cancelled.
    ''' </summary>
    Public Function PlotToMilling(Optional pRetry As Boolean = False) As Boolean
        Dim sPlotOutFileWithPath As String
        Dim sPlotOutFileMolded() As String
        Dim sPlotSendDataBuf As String
        Dim sPlotSendData As String
        Dim i As Short

        If Not ExportMIFToPlot(pRetry) Then
            Exit Function
        End If

        sPlotOutFileWithPath = GetFileFullPath(MgPltOutFile)

        sPlotOutFileMolded = PlotFileMolding(sPlotOutFileWithPath)

        i = 0
        sPlotSendData = ""

        For Each sPlotSendDataBuf In sPlotOutFileMolded
            EsComBuf = sPlotSendDataBuf
            ' When i reaches 50, the 50 chunks already collected are sent before the current one
            ' starts a new batch. For 120 chunks this sends 50, 50 and then 20 at the end.
            If i = 50 Then
                ' 指定サイズで、出力
                Call PlotCtrl(sPlotSendData)
                If EfPlotCancel Then
                    PlotToMilling = True
                    Exit Function
                End If
                System.Windows.Forms.Application.DoEvents()
                i = 0
                sPlotSendData = ""

                sPlotSendData += EsComBuf
            Else
                sPlotSendData += EsComBuf
            End If
            i += 1

        Next

        If i > 0 Then

            Call PlotCtrl(sPlotSendData)

            If EfPlotCancel Then
                PlotToMilling = True
                Exit Function
            End If
            System.Windows.Forms.Application.DoEvents()
        End If

        File.Delete(sPlotOutFileWithPath)

        PlotToMilling = True
    End Function

End Module
