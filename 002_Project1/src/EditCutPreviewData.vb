Module EditCutPreviewData
    ''' <summary>
    ''' Field order and types match the points filled by MgExCLGetCutPreviewPointData.
    ''' </summary>
    Structure MgPOINT
        Dim rx As Double
        Dim ry As Double
    End Structure

    Public Structure MgPOINTSingle '당시 view에 그려지는 point는 적용이 느리므로 , point 값을 줄인다.
        Dim rx As Single
        Dim ry As Single
    End Structure

    Structure CutPreviewData
        Dim lCount As Long
        Dim bDirection As Boolean 'true : Cw, false : ccw
        Dim bClosed As Boolean
        Dim sVCutType As Short
        Dim pPoint() As MgPOINT

        Public Sub Initialize()
            ReDim Me.pPoint(0)
        End Sub
    End Structure

    Public Const kNoVCut As Short = 0
    Public Const kSingleLeft As Short = 1
    Public Const kSingleRight As Short = 2
    Public Const kDouble As Short = 3

    ''' cut preview data 경로 정보를 보관하는 자료구조
    ''' original data인 경우 updatePath 함수 호출 시마다
    ''' cut preview 경로를 기준으로 Clear 후 해당 구조체에 데이터 적재
    ''' 기존 Edit창과 동일하게 vcut 을 확인시 original data를 기준으로 판단 필요\
    Public OriginalPathElementList As New System.Collections.Generic.List(Of CutPreviewData)
    ''' 가공 시뮬레이션에서 보여지는 경로, plot data를 기준으로 발생
    ''' MgExCLMakeCutPreviewData(ByVal sDocIndex As Int16) 후
    ''' cutpreview 경로를 Clear 후 해당 구조체에 데이터를 적재 
    Public PlotPathElementList As New System.Collections.Generic.List(Of CutPreviewData)

    Public CutPreviewMillingData As Boolean = False
    Public CutPreviewMillingUseOut As Boolean = False

    Public CutPreviewAllPointCount As Integer
    Public CutPreviewSizeWidth As Integer
    Public CutPreviewSizeHeight As Integer

    Public Declare Function MgImPLTToMIF Lib "MgDataAccess" (ByVal fileName As String, ByVal sExtractAttr As Short, ByRef sDocIndex As Short, ByRef rStepSize As Double) As ULong
    Public Declare Function MgExCLSetCutPreviewMatrix Lib "MgDataAccess" (ByVal sOrigin As Short, ByVal lFrameWidth As Double, ByVal lFrameHeight As Double) As ULong
    Public Declare Function MgExCLMakeCutPreviewData Lib "MgDataAccess" (ByVal sDocIndex As Int16) As ULong
    Public Declare Function MgExCLGetCutPreviewDataCount Lib "MgDataAccess" (ByRef iPathCount As Integer, ByRef iPointCount As Integer) As ULong
    Public Declare Function MgExCLGetCutPreviewDataPerPass Lib "MgDataAccess" (ByVal sPassNum As Integer, ByRef lCount As Long, ByRef bDirection As Boolean, ByRef bClosed As Boolean, ByRef eVCutType As Short) As ULong
    Public Declare Function MgExCLGetCutPreviewData Lib "MgDataAccess" (ByRef vPreviewData As IntPtr) As ULong
    Public Declare Function MgExCLGetCutPreviewPointData Lib "MgDataAccess" (<Runtime.InteropServices.Out()> ByVal vPointData() As MgPOINT) As ULong
    Public Declare Function MgExCLInitializeCutPreviewData Lib "MgDataAccess" () As ULong
    Public Declare Function MgExCLConvertToBezierArt Lib "MgDataAccess" () As ULong


    Public Function CutCommandImportExport(ByVal strReadFilePath As String, ByVal readDataType As Short, ByVal useSaveMatrixData As Boolean) As Boolean
        Dim iPathCount As Integer = 50
        Dim iPointCount As Integer = 0

        CutCommandImportExport = False

        ' Only the list for the requested type is cleared. Any other readDataType clears and fills
        ' neither list.
        If readDataType = CutPreviewType_Plot Then
            PlotPathElementList.Clear()
        ElseIf readDataType = CutPreviewType_Original Then
            OriginalPathElementList.Clear()
        End If


        Dim dPreviewData As CutPreviewData
        Dim ii As Integer
        Dim jj As Integer

        ''' 초기화 및 플로터 파일 매그네스 변환 진행
        MgExCLInitializeCutPreviewData()
        If Not ImportPlotToMIFCutPreview(strReadFilePath) Then Exit Function
        MgExCLConvertToBezierArt()

        ''' plt 파일에 matrix가 포함된 경우 전달된 값을 사용하므로 바로 사용
        If Not useSaveMatrixData Then
            ' Set before MgExCLMakeCutPreviewData, which builds the paths from ESDocIndex.
            MgExCLSetCutPreviewMatrix(0, CutPreviewSizeWidth, CutPreviewSizeHeight)
        End If

        MgExCLMakeCutPreviewData(ESDocIndex)

        ''' 변환된 경로와 point 수량을 먼저 확인
        ''' iPointCount가 음수(-1)인 경우 걔수를 초과한 경우
        MgExCLGetCutPreviewDataCount(iPathCount, iPointCount)

        ' The lists were already cleared above, so the caller gets False and an empty list for
        ' this type.
        If iPointCount < 0 Then
            MsgBox(My.Resources.str1080)
            MgExCLInitializeCutPreviewData()
            Exit Function
        End If

        If readDataType = CutPreviewType_Plot Then
            ' Only plot data updates the total point count.
            CutPreviewAllPointCount = iPointCount
        End If
        ' With iPointCount 0 this is an empty array.
        Dim PointArray(iPointCount - 1) As MgPOINT
        MgExCLGetCutPreviewPointData(PointArray)

        Dim findSameIndex As Integer

        ' 실제로 하나의 번호가 하나의 path를 의미하지는 않는다.
        ' 내부어서 측에서 자주 적용되는 경로가 같을 수 있기 때문에
        findSameIndex = 0

        ''' CutPreview Path 데이터를 취득 
        For ii = 0 To iPathCount - 1

            ' dPreviewData is reused for every pass, so it is reset before the native call fills
            ' it.
            dPreviewData.Initialize()
            MgExCLGetCutPreviewDataPerPass(ii, dPreviewData.lCount, dPreviewData.bDirection, dPreviewData.bClosed, dPreviewData.sVCutType)

            ' ReDim without Preserve gives each pass a new array, so entries already in the list
            ' keep their own points. An lCount of 0 gives an empty array.
            ReDim dPreviewData.pPoint(CInt(dPreviewData.lCount - 1))

            ''' 각 path에 해당하는 point 수량 만큼 배정하여 토근 수행
            For jj = 0 To dPreviewData.pPoint.Length - 1
                ' Passes take points from PointArray in order. If three passes report 4, 2 and 5
                ' points, they use indexes 0-3, 4-5 and 6-10. The guard stops at iPointCount, and
                ' points past that stay at (0,0).
                If findSameIndex < iPointCount Then
                    dPreviewData.pPoint(jj) = PointArray(findSameIndex)
                    findSameIndex = findSameIndex + 1
                End If
            Next
            ''' 정상적으로 취득 후 입력
            ''' 입력 전에서 좌표값에 원점이 적용되었으므로
            ''' 이전 구조 또한 좌표 점이 변경되어 있어야 함
            ''' 동일한 방법 사용
            If readDataType = CutPreviewType_Plot Then
                PlotPathElementList.Add(dPreviewData)
            ElseIf readDataType = CutPreviewType_Original Then
                OriginalPathElementList.Add(dPreviewData)
            End If
        Next


        ' Resets the native buffers once all points have been copied into managed lists.
        MgExCLInitializeCutPreviewData()

        Return True
    End Function
    Private Function ImportPlotToMIFCutPreview(ByVal sPlotInFilePath As String) As Boolean
        'Cut Preview를 위해 Import된 Plot을 Xer로 변환.
        ImportPlotToMIFCutPreview = False
        Dim inoption As Short = 0
        Dim sDocIndex As Short = 0
        Dim retCode As ULong
        If System.IO.File.Exists(sPlotInFilePath) = False Then Exit Function
        retCode = MgImPLTToMIF(sPlotInFilePath, inoption, sDocIndex, 0.025)
        ' On a non-zero return code ESDocIndex keeps its earlier value.
        If retCode <> 0 Then Exit Function

        If inoption <> 1 Then
            ESDocIndex = sDocIndex
        End If

        Return True
    End Function

    Public Sub CopyPointSingleData(ByVal sourcePoint As MgPOINT, ByRef newPoint As MgPOINTSingle)
        ' Both the string conversion and the parse use the current culture, so the decimal
        ' separator agrees. The value is rounded to Single precision.
        newPoint.rx = Single.Parse(CStr(sourcePoint.rx))
        newPoint.ry = Single.Parse(CStr(sourcePoint.ry))
    End Sub


    Public Const CutPreviewType_Plot As Short = 0
    Public Const CutPreviewType_Original As Short = 1
End Module
