' Hit-tests, selects, moves and redraws figures one step at a time. The figures sit in unmanaged
' memory as a chain of group records, each holding mim records, each holding element records, all
' linked through Lpafter. Selection checks append addresses to SeekCatchdata and SeekCatchGroup,
' both 1-based with slot 0 unused. SMimSelect loads each element into the shared Databuff1,
' applies the current group offset and runs a per-type geometric test against the click point and
' SelectGosa. DataChange and DataChangeAll shift elements and write them back in place.
' ShumirateIni must run before the repeated Shumirate calls, each of which draws one mim.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices.Marshal
Imports Project1.DXF_m
Imports Project1.M_main
Imports Project1.Edit_m

Module Draw_m

    ''' <summary>
    ''' Address of the first element of the mim being drawn or moved. CatchMimDataCheck sets it
    ''' before each run of Mread1 calls, and DataChange starts its walk from it.
    ''' </summary>
    Public E_FirstAdress As IntPtr
    Public EDrawObj As Object
    Public EDrawObjGraphic As Graphics

    ''' <summary>
    ''' Drawing helper whose Mread1 and Mread4 are called once per element by CatchMimDataCheck and
    ''' Shumirate.
    ''' </summary>
    Public Dataread2 As New Draw1

    Public DrawOBJ As Boolean

    ''' <summary>
    ''' Click position in drawing units that every hit test (Sline, SArc, SCircle, SElipse, SText,
    ''' SSpline) measures against.
    ''' </summary>
    Public SelDownx As Single
    Public SelDowny As Single
    ''' <summary>
    ''' Subtracted from the scaled offsets computed in DataChange.
    ''' </summary>
    Public EsDMinix As Single
    Public EsDMiniy As Single
    ''' <summary>
    ''' Hit tolerance. A test succeeds only when a distance or coordinate difference is strictly
    ''' less than this value.
    ''' </summary>
    Public SelectGosa As Single
    Public Const SelectGosaB As Single = 2

    ''' <summary>
    ''' Slot 0 keeps the opening type 6 element of a spline run, whose angle field gives the number
    ''' of segments to collect. Slot 1 keeps the closing one.
    ''' </summary>
    Private DumyPoint(1) As DataElement
    Public Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure
    Public Structure LOGPEN
        Dim lopnStyle As Integer
        Dim lopnWidth As POINTAPI
        Dim lopnColor As Integer
    End Structure
    Public Structure DPointSpline
        Dim X1 As Single '登録端点X
        Dim Y1 As Single '登録端点Y
    End Structure
    Public Structure RECT
        Dim rectLeft As Integer
        Dim Top As Integer
        Dim rectRight As Integer
        Dim Bottom As Integer
    End Structure
    ''' <summary>
    ''' Knots of the spline being collected. SStockSpline fills them while SpDraw is True, that is,
    ''' between the opening and closing type 6 elements. SSpDumy consumes and clears them.
    ''' </summary>
    Private SSplinePoint() As DPointSpline
    Private SpDraw As Boolean
    Private SpPointCount As Integer

    ''' <summary>
    ''' Work arrays for SSpline. ST holds cumulative chord length used as the curve parameter,
    ''' SPx/SPy the data for the current axis, and SpA/SpB the eliminated tridiagonal system. M
    ''' holds the solved second derivatives, and m1/m2 keep them for x and y.
    ''' </summary>
    Private ST() As Single
    Private SPy() As Single
    Private SPx() As Single
    Private SpA() As Single
    Private SpB() As Single
    Private M() As Single
    Private m1() As Single
    Private m2() As Single

    Public Declare Function SelectObject Lib "gdi32" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer
    Public Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Public Declare Function GetTextFace Lib "gdi32" Alias "GetTextFaceA" (ByVal hdc As Integer, ByVal nCount As Integer, ByVal lpFacename As String) As Integer
    Public Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As Integer, ByVal wFlags As Integer) As Integer
    Public Declare Function CreateFont Lib "gdi32" Alias "CreateFontA" (ByVal h As Integer, ByVal W As Integer, ByVal E As Integer, ByVal O As Integer, ByVal p4 As Integer, ByVal i As Integer, ByVal u As Integer, ByVal s As Integer, ByVal c As Integer, ByVal OP As Integer, ByVal CP As Integer, ByVal Q As Integer, ByVal PAF As Integer, ByVal F As String) As Integer
    Public Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef lpLogFont As LOGFONT) As Integer
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Public Declare Function AngleArc Lib "gdi32.dll" (ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal dwRadius As Integer, ByVal eStartAngle As Single, ByVal eSweepAngle As Single) As Integer
    Public Declare Function AbortDoc Lib "gdi32" (ByVal hdc As Integer) As Integer
    Public Declare Function StartDoc Lib "gdi32" Alias "StartDocA" (ByVal hdc As Integer, ByRef lpdi As DOCINFO) As Integer
    Public Declare Function StartPage Lib "gdi32" (ByVal hdc As Integer) As Integer
    Public Declare Function EndPage Lib "gdi32" (ByVal hdc As Integer) As Integer
    Public Declare Function EndDoc Lib "gdi32" (ByVal hdc As Integer) As Integer
    Public Structure DOCINFO
        Dim cbSize As Integer
        Dim lpszDocName As String
        Dim lpszOutput As String
    End Structure
    Public Declare Function MulDiv Lib "kernel32" (ByVal nNumber As Integer, ByVal nNumerator As Integer, ByVal nDenominator As Integer) As Integer
    Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Laid out field by field like the Win32 LOGFONT, with the face name as a String, and passed
    ''' ByRef to CreateFontIndirectA.
    ''' </summary>
    Public Structure LOGFONT
        ' 文字高さ
        Dim lfHeight As Integer
        ' 文字幅
        Dim lfWidth As Integer
        ' 角度
        Dim lfEscapement As Integer
        ' 角度
        Dim lfOrientation As Integer
        ' 太さ
        Dim lfWeight As Integer
        ' イタリック体
        Dim lfItalic As Byte
        ' 下線
        Dim lfUnderline As Byte
        ' 打ち消し線
        Dim lfStrikeOut As Byte
        ' キャラクタセット
        Dim lfCharSet As Byte
        ' 出力精度
        Dim lfOutPrecision As Byte
        ' クリッピング精度
        Dim lfClipPrecision As Byte
        ' 出力品質
        Dim lfQuality As Byte
        ' ピッチとファミリ
        Dim lfPitchAndFamily As Byte
        ' フェイス名
        Dim lfFaceName As String
    End Structure
    ' LOGFONT 構造体の定数
    Public Const LF_FACESIZE As Short = 32

    Public lpLogFont As LOGFONT
    Public ERect As RECT

    Public Const DEFAULT_CHARSET As Short = 1
    Public Const DEFAULT_PITCH As Short = 0
    Public Const DEFAULT_QUALITY As Short = 0
    Public Const PROOF_QUALITY As Short = 2
    Public Const FW_DONTCARE As Short = 0
    Public Const FW_THIN As Short = 100
    Public Const FW_EXTRALIGHT As Short = 200
    Public Const FW_LIGHT As Short = 300
    Public Const FW_NORMAL As Short = 400
    Public Const FW_MEDIUM As Short = 500
    Public Const FW_SEMIBOLD As Short = 600
    Public Const FW_BOLD As Short = 700
    Public Const FW_EXTRABOLD As Short = 800
    Public Const FW_HEAVY As Short = 900
    Public Const FW_REGULAR As Short = 400
    Public Const FW_ULTRABOLD As Short = 800
    Public Const FW_ULTRALIGHT As Short = 200
    Public Const FW_BLACK As Short = 900
    Public Const FW_DEMIBOLD As Short = 600
    Public Const OUT_DEFAULT_PRECIS As Short = 0
    Public Const OUT_CHARACTER_PRECIS As Short = 2
    Public Const OUT_DEVICE_PRECIS As Short = 5
    Public Const OUT_OUTLINE_PRECIS As Short = 8
    Public Const OUT_RASTER_PRECIS As Short = 6
    Public Const OUT_STRING_PRECIS As Short = 1
    Public Const OUT_STROKE_PRECIS As Short = 3
    Public Const OUT_TT_ONLY_PRECIS As Short = 7
    Public Const OUT_TT_PRECIS As Short = 4
    Public Const OUTPUT_DEBUG_STRING_EVENT As Short = 8
    Public Const CLIP_CHARACTER_PRECIS As Short = 1
    Public Const CLIP_DEFAULT_PRECIS As Short = 0
    Public Const CLIP_EMBEDDED As Short = 128
    Public Const CLIP_LH_ANGLES As Short = 16
    Public Const CLIP_MASK As Integer = 15
    Public Const CLIP_STROKE_PRECIS As Short = 2
    Public Const CLIP_TO_PATH As Short = 4097
    Public Const CLIP_TT_ALWAYS As Short = 32
    Public Const WM_SETFONT As Integer = &H30
    Public Const WM_GETFONT As Integer = &H31
    ' 文字配置位置(文字列の挿入点)
    Public Const MTEXT_TL As Short = 0                  ' 左上
    Public Const MTEXT_TC As Short = 1                  ' 中央上
    Public Const MTEXT_TR As Short = 2                  ' 右上
    Public Const MTEXT_ML As Short = 3                  ' 左中央
    Public Const MTEXT_MC As Short = 4                  ' 中央中央
    Public Const MTEXT_MR As Short = 5                  ' 右中央
    Public Const MTEXT_BL As Short = 6                  ' 左下
    Public Const MTEXT_BC As Short = 7                  ' 中央下
    Public Const MTEXT_BR As Short = 8                  ' 右下
    ' TextAlign定数
    Public Const TA_BASELINE As Short = 24
    Public Const TA_BOTTOM As Short = 8
    Public Const TA_CENTER As Short = 6
    Public Const TA_LEFT As Short = 0
    Public Const TA_NOUPDATECP As Short = 0
    Public Const TA_RIGHT As Short = 2
    Public Const TA_TOP As Short = 0
    Public Const TA_UPDATECP As Short = 1
    Public Const SRCCOPY As Integer = &HCC0020   ' dest = source
    ' dest 色값을 = 소스에 직접 대입합니다.
    Public Const SRCERASE As Integer = &H440328 ' dest = (source) AND (NOT dest)
    ' dest 색값을 = 소스와 ANDed, 다음 dest 색값의 부정을 사용했습니다.
    Public Const SRCINVERT As Integer = &H660046  ' dest = source XOR dest
    ' dest 색값을 = 소스 XORed 다음 dest 색값을 사용했습니다.
    Public Const SRCAND As Integer = &H8800C6     ' dest = source AND dest  소스 ANDed, dest 색값

    Public Const TA_MASK As Decimal = 24

    ''' <summary>
    ''' Pairs a mim address with the group ID it was found under, so that Shumirate can restore that
    ''' group's offset before drawing it.
    ''' </summary>
    Public Structure simulationData
        Dim mimPtr As IntPtr
        Dim groupID As Short
    End Structure
    ''' <summary>
    ''' Filled by ShumirateIni in draw order and consumed one entry per Shumirate call.
    ''' simulateCount is the index of the next entry to draw.
    ''' </summary>
    Private simulationMimPtrList As New List(Of simulationData)
    Private simulateCount As Short
    Public SView As Boolean
    Public Declare Function DeleteDC Lib "gdi32.dll" (ByVal hdc As Integer) As Integer
    Public Declare Function LineTo Lib "gdi32.dll" (ByVal hdc As Integer, ByVal nXEnd As Integer, ByVal nYEnd As Integer) As Integer
    Public Declare Function Rectangle Lib "gdi32.dll" (ByVal hdc As Integer, ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer) As Integer
    Public Declare Function CreatePen Lib "gdi32.dll" (ByVal fnPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As Integer
    Public SelectColor As Integer

    Public Declare Function CreateSolidBrush Lib "gdi32.dll" (ByVal crColor As Integer) As Integer
    Public Declare Function SetMapMode Lib "gdi32.dll" (ByVal hdc As Integer, ByVal fnMapMode As Integer) As Integer

    Public Declare Function Ellipse Lib "gdi32.dll" (ByVal hdc As Integer, ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer) As Integer
    Public Declare Function SetTextColor Lib "gdi32.dll" (ByVal hdc As Integer, ByVal crColor As Integer) As Integer
    Public Declare Function SetBkMode Lib "gdi32.dll" (ByVal hdc As Integer, ByVal iBkMode As Integer) As Integer

    Public DoubleLineFlag As Boolean = False

    ''' <summary>
    ''' 描画オブジェクトをセットします.
    ''' </summary>
    ''' <param name="targetObj"></param>
    ''' <remarks>targetObjは，PictureBoxかForm1とする．</remarks>
    Public Sub SetObjectGraphics(ByVal targetObj As Object)
        ' Nothing is ignored. Any previous Graphics is disposed before a new one replaces it, so
        ' only one is held at a time.
        If IsNothing(targetObj) Then Exit Sub

        If Not IsNothing(EDrawObjGraphic) Then
            EDrawObjGraphic.Dispose()
            EDrawObjGraphic = Nothing
        End If

        ' A Form1 without a BackgroundImage leaves EDrawObjGraphic as Nothing. A PictureBox
        ' without an Image makes Graphics.FromImage throw, and any other object type throws.
        If TypeOf targetObj Is Form1 Then
            If Not IsNothing(CType(targetObj, Form1).BackgroundImage) Then
                EDrawObjGraphic = Graphics.FromImage(CType(targetObj, Form1).BackgroundImage)
            End If
        ElseIf (TypeOf targetObj Is PictureBox) Then
            EDrawObjGraphic = Graphics.FromImage(CType(targetObj, PictureBox).Image)
        Else
            Throw New Exception
        End If
    End Sub

    Public CatchFlag As Boolean

    ''' <summary>
    ''' Registers a group as caught. When GroupDataCheck accepts it, the address goes at UBound+1 so
    ''' slot 0 stays unused, and SeekCountGroup ends equal to the new last index.
    ''' </summary>
    Public Function CatchGroupDataCheck(ByVal Adress As IntPtr) As Boolean
        If GroupDataCheck(Adress) Then
            SeekCountGroup = UBound(SeekCatchGroup) + 1
            ReDim Preserve SeekCatchGroup(SeekCountGroup)
            SeekCatchGroup(SeekCountGroup) = Adress
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Accepts a group only if three things hold: it is not yet in SeekCatchGroup, its mim at
    ''' Lpstart is not on the tombo layer while the drawing's Tomboflag is set, and that mim's layer
    ''' is shown. The layer is judged from that one mim only.
    ''' </summary>
    Public Function GroupDataCheck(ByVal Adress As IntPtr) As Boolean
        Dim j As Short
        Dim mimPtr As IntPtr
        Dim Gdata As New M_GroupData
        Gdata.Initialize()
        Dim Mdata As New M_MinData
        Mdata.Initialize()
        GroupDataCheck = False 'データは描画されない。
        With Gdata
            ' Exit Function here returns the False set above, so duplicates are rejected before
            ' any memory is read.
            For j = 1 To UBound(SeekCatchGroup) '捕らえた図形がすでにないこと
                If Adress = SeekCatchGroup(j) Then Exit Function
            Next j
            GetGroup2(Gdata, Adress)  '図形を変換
            mimPtr = Gdata.Lpstart  '代表ミムアドレスの取り出し
            GetMim2(Mdata, mimPtr)
            ' Figures on the tombo layer of a drawing whose Tomboflag is set are rejected here.
            If jele3(Eizumenid).TomboInfoStruct.Tomboflag = True AndAlso LayerDataEdit.getTomboLayerIDFromZumenID(Eizumenid) = Mdata.uiLayerID Then
                Return False
            End If
            If LayerDataEdit.checkLayerShow(Mdata.uiLayerID, layerTableData(Eizumenid)) Then
                GroupDataCheck = True 'データは描画される。
            Else
                GroupDataCheck = False 'データは描画されない。
            End If
        End With
    End Function
    ''' <summary>
    ''' Appends the address to SetPointerData unless it is already listed. Each loop pass also
    ''' reloads the element at E_Mindata.Lpstart into Databuff1 and returns False if its layer is
    ''' not set for output. With an empty list the loop does not run, so the address is appended
    ''' without that check.
    ''' </summary>
    Public Function ChPointerDataCheck(ByVal Adress As IntPtr) As Boolean
        Dim k As Short
        For k = 1 To UBound(SetPointerData) '図形が設定済みでないこと
            If Adress = SetPointerData(k) Then Exit Function
            GetEle2(Databuff1, E_Mindata.Lpstart) 'データの取り出し
            If LayerDataEdit.CheckLayerOutputFromLayerID(Databuff1.uiLayerID, layerTableData(Eizumenid)) = False Then Exit Function '描画指示なら
        Next k
        SetPointerCount = UBound(SetPointerData) + 1
        ReDim Preserve SetPointerData(SetPointerCount)
        SetPointerData(SetPointerCount) = Adress
        ChPointerDataCheck = True
    End Function
    ''' <summary>
    ''' Works like ChPointerDataCheck but on SetPointerEle, and the layer check reads the element at
    ''' the given address itself.
    ''' </summary>
    Public Function ChPointerEleCheck(ByVal Adress As IntPtr) As Boolean
        Dim k As Short
        For k = 1 To UBound(SetPointerEle) '図形が設定済みでないこと
            If Adress = SetPointerEle(k) Then Exit Function
            GetEle2(Databuff1, Adress) 'データの取り出し
            If LayerDataEdit.CheckLayerOutputFromLayerID(Databuff1.uiLayerID, layerTableData(Eizumenid)) = False Then Exit Function '描画指示なら
        Next k
        SetPointerEleCount = UBound(SetPointerEle) + 1
        ReDim Preserve SetPointerEle(SetPointerEleCount)
        SetPointerEle(SetPointerEleCount) = Adress
        ChPointerEleCheck = True
    End Function

    ''' <summary>
    ''' Catches a mim and draws it as selected. It returns False when the mim is already in
    ''' SeekCatchdata, sits on the tombo layer while Tomboflag is set, or has a hidden layer.
    ''' Otherwise it is appended and drawn.
    ''' </summary>
    Public Function CatchMimDataCheck(ByVal Adress As IntPtr) As Boolean

        Dim j As Short
        Dim k As Short
        Dim Mdata As New M_MinData
        Mdata.Initialize()

        CatchMimDataCheck = False 'データは描画されない。
        For j = 1 To UBound(SeekCatchdata) '捕らえた図形がすでにないこと
            If Adress = SeekCatchdata(j) Then Exit Function
        Next j
        GetMim2(Mdata, Adress)
        GetEle2(Databuff1, Mdata.Lpstart)
        If jele3(Eizumenid).TomboInfoStruct.Tomboflag AndAlso LayerDataEdit.getTomboLayerIDFromZumenID(Eizumenid) = Mdata.uiLayerID Then Exit Function
        If LayerDataEdit.checkLayerShow(Mdata.uiLayerID, layerTableData(Eizumenid)) Then
            SeekCount = UBound(SeekCatchdata) + 1
            ReDim Preserve SeekCatchdata(SeekCount)
            SeekCatchdata(SeekCount) = Adress
            ' The group offset is zeroed so the highlight is drawn at the mim's stored
            ' coordinates.
            E_Groupdata.OfsetX = 0
            E_Groupdata.OfsetY = 0
            ' The mim is drawn twice through Mread1, once per element, with E_FirstAdress reset to
            ' its first element before each pass. The first pass uses a white pen, and the second
            ' draws dotted in the foreground colour over that white copy.
            EDrawObj.drawPen.Color = Color.White
            With Mdata
                E_FirstAdress = .Lpstart
                For k = 1 To .uiCount
                    Dataread2.Mread1(Eizumenid, SsRitu)
                Next
            End With

            EDrawObj.drawPen.Color = EDrawObj.ForeColor
            EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Dot
            With Mdata
                E_FirstAdress = .Lpstart
                For k = 1 To .uiCount
                    Dataread2.Mread1(Eizumenid, SsRitu)
                Next
            End With
            ' Restores the solid dash style so later drawing with the same pen is not left dotted.
            EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
            CatchMimDataCheck = True
        Else
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Applies the current group offset to Databuff1. For types 4 and 7, X2 and Y2 are sizes rather
    ''' than a point, so only the anchor moves. Reserve values are rounded to whole numbers by CInt.
    ''' </summary>
    Private Sub GoroupChange()
        ' The offset comes from whatever E_Groupdata currently holds. It is added to the copy in
        ' Databuff1 and is not written back here.
        With Databuff1
            If .uiType <> 4 AndAlso .uiType <> 7 Then
                .X1 = .X1 + E_Groupdata.OfsetX
                .Y1 = .Y1 + E_Groupdata.OfsetY
                .X2 = .X2 + E_Groupdata.OfsetX
                .Y2 = .Y2 + E_Groupdata.OfsetY
                .Reserve(0) = CInt(.Reserve(0) + E_Groupdata.OfsetX)
                .Reserve(1) = CInt(.Reserve(1) + E_Groupdata.OfsetY)
            Else
                .X1 = .X1 + E_Groupdata.OfsetX
                .Y1 = .Y1 + E_Groupdata.OfsetY
                .X2 = .X2
                .Y2 = .Y2
            End If
        End With
    End Sub
    ' 図形抽出
    Public Sub ShumirateIni()
        ' Rebuilds the draw list for Shumirate. Layers are visited in layerTableData order, only
        ' those with output set, and the whole group chain is walked for each. A mim is therefore
        ' listed only under its own layer. A grouped record is skipped unless its address is in
        ' SeekCatchGroup, in which case all its mims on that layer are listed. An ungrouped mim is
        ' listed only if it is itself in SeekCatchdata.
        simulationMimPtrList.Clear()
        simulateCount = 0

        Dim groupData As M_GroupData
        Dim mimData As M_MinData
        With groupData
            Dim j As Short
            Dim k As Short
            Dim f1 As Short
            Dim i As Short
            Dim j2 As Short
            Dim layerID As Short
            Dim mimPtr As IntPtr
            Dim mimPtr2 As IntPtr
            Dim tempPtr As IntPtr
            Dim eleCount As Integer

            For eleCount = 0 To layerTableData(Eizumenid).Count - 1
                If layerTableData(Eizumenid).Item(eleCount).output = False Then
                    Continue For
                End If
                layerID = layerTableData(Eizumenid).Item(eleCount).layerID 'レイヤーの描画指示があること
                mimPtr = Etmemory(Eizumenid).Sog
                Do
                    If mimPtr = IntPtr.Zero Then Exit Do
                    GetGroup2(groupData, mimPtr)    '図形を変換
                    If groupData.uiGroupID <> 0 Then
                        If CheckSelectGroup(mimPtr) = False Then
                            mimPtr = groupData.Lpafter
                            Continue Do
                        End If
                    End If
                    mimPtr2 = groupData.Lpstart  '代表ミムアドレスの取り出し
                    ' uiCount is the group's, read through the With block. Once a zero link is
                    ' reached, the remaining iterations do nothing.
                    For j = 0 To .uiCount - 1
                        If mimPtr2 <> IntPtr.Zero Then
                            GetMim2(mimData, mimPtr2)
                            If layerID = mimData.uiLayerID Then
                                If groupData.uiGroupID = 0 Then
                                    If CheckSelectMim(mimPtr2, False) = True Then
                                        Dim simuData As simulationData
                                        simuData.mimPtr = mimPtr2
                                        simuData.groupID = groupData.uiGroupID
                                        simulationMimPtrList.Add(simuData)
                                    End If
                                Else
                                    Dim simuData As simulationData
                                    simuData.mimPtr = mimPtr2
                                    simuData.groupID = groupData.uiGroupID
                                    simulationMimPtrList.Add(simuData)
                                End If
                            End If
                            mimPtr2 = mimData.Lpafter
                        End If
                    Next
                    mimPtr = groupData.Lpafter
                Loop
            Next
            ' Sorts SeekCatchdata ascending by address from index 1, leaving slot 0 alone. Each
            ' out-of-order neighbour pair is swapped, then the smaller value is moved back toward
            ' index 1. Example: [_, 30, 10, 20] becomes [_, 10, 30, 20] at j2=1, then [_, 10, 20,
            ' 30] at j2=2. The backward check there finds 20 > 10 and swaps nothing.
            f1 = UBound(SeekCatchGroup)
            k = UBound(SeekCatchdata)
            For j2 = 1 To UBound(SeekCatchdata)
                If j2 < k Then
                    If SeekCatchdata(j2).CompareTo(SeekCatchdata(j2 + 1)) > 0 Then
                        tempPtr = SeekCatchdata(j2)
                        SeekCatchdata(j2) = SeekCatchdata(j2 + 1)
                        SeekCatchdata(j2 + 1) = tempPtr
                        For i = j2 To 2 Step -1
                            If SeekCatchdata(i).CompareTo(SeekCatchdata(i - 1)) < 0 Then
                                tempPtr = SeekCatchdata(i)
                                SeekCatchdata(i) = SeekCatchdata(i - 1)
                                SeekCatchdata(i - 1) = tempPtr
                            End If
                        Next
                    End If
                End If
            Next
            ' The same sort is applied to SeekCatchGroup, bounded by its own upper index f1.
            For j = 1 To UBound(SeekCatchGroup)
                If j < f1 Then
                    If SeekCatchGroup(j).CompareTo(SeekCatchGroup(j + 1)) > 0 Then
                        tempPtr = SeekCatchGroup(j)
                        SeekCatchGroup(j) = SeekCatchGroup(j + 1)
                        SeekCatchGroup(j + 1) = tempPtr
                        For i = j To 2 Step -1
                            If SeekCatchGroup(i).CompareTo(SeekCatchGroup(i - 1)) < 0 Then
                                tempPtr = SeekCatchGroup(i)
                                SeekCatchGroup(i) = SeekCatchGroup(i - 1)
                                SeekCatchGroup(i - 1) = tempPtr
                            End If
                        Next
                    End If
                End If
            Next
        End With
    End Sub


    ''' <summary>
    ''' 選択されているミム・グループかを判定します.
    ''' </summary>
    ''' <param name="checkMimPtr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckSelectMim(ByVal checkMimPtr As IntPtr, ByVal checkGroup As Boolean) As Boolean
        ' Linear search, first through the caught mims and then, only when checkGroup is True,
        ' through every mim chained under each caught group. ShumirateIni passes False, so there
        ' only SeekCatchdata counts.
        Dim gData As New M_GroupData
        Dim mData As New M_MinData

        CheckSelectMim = False

        If checkMimPtr = IntPtr.Zero Then Exit Function

        ' グループ構成要素かの確認
        Dim i As Integer
        Dim j As Integer
        With gData
            For i = 1 To UBound(SeekCatchdata) '捕らえた図形がすでにないこと
                If checkMimPtr = SeekCatchdata(i) Then
                    CheckSelectMim = True
                    Exit Function
                End If
            Next

            If checkGroup = True Then
                For i = 1 To UBound(SeekCatchGroup) '捕らえたグループにあるか
                    If SeekCatchGroup(i) <> IntPtr.Zero Then
                        GetGroup2(gData, SeekCatchGroup(i))  '図形を変換
                        Dim mPtr As IntPtr = gData.Lpstart  '代表ミムアドレスの取り出し
                        For j = 0 To .uiCount - 1
                            If mPtr <> IntPtr.Zero Then
                                GetMim2(mData, mPtr)

                                If checkMimPtr = mPtr Then
                                    CheckSelectMim = True
                                    Exit Function
                                End If
                                mPtr = mData.Lpafter
                            End If
                        Next
                    End If
                Next
            End If
        End With
    End Function

    ''' <summary>
    ''' Linear membership test against SeekCatchGroup from index 1. A zero address returns False
    ''' without searching.
    ''' </summary>
    Private Function CheckSelectGroup(ByVal checkGroupPtr As IntPtr) As Boolean
        Dim i As Integer

        CheckSelectGroup = False
        If checkGroupPtr = IntPtr.Zero Then Exit Function

        For i = 1 To UBound(SeekCatchGroup) '捕らえた図形がすでにないこと
            If checkGroupPtr = SeekCatchGroup(i) Then
                CheckSelectGroup = True
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Fits a natural cubic spline through the first Point knots of SSplinePoint, separately for x
    ''' and y, against cumulative chord length. It then samples the curve and returns True at the
    ''' first sample within SelectGosa of the click on both axes.
    ''' </summary>
    Private Function SSpline(ByRef Point As Short) As Boolean
        On Error Resume Next
        ReDim ST(Point)
        ReDim SPy(Point)
        ReDim SPx(Point)
        ReDim SpA(Point)
        ReDim SpB(Point)
        ReDim M(Point)
        ReDim m1(Point)
        ReDim m2(Point)
        On Error Resume Next
        SSpline = False
        Dim L As Single
        Dim L2 As Single
        Dim i As Single
        Dim j As Short
        Dim k As Short
        Dim Temp2 As Short
        Dim k2 As Short
        Dim C1 As Single
        Dim C2 As Single
        Dim C3 As Single
        Dim F As Single
        Dim Y As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim Y4 As Single
        Dim y5 As Single
        Dim Y6 As Single
        Dim y7 As Single
        Dim RT As Single
        ' ST(j) is the running polyline length up to knot j. Knots spaced 3 and then 4 apart give
        ' ST = 0, 3, 7.
        For j = 1 To Point - 1
            ST(j) = ST(j - 1) + Math.Sqrt((SSplinePoint(j).X1 - SSplinePoint(j - 1).X1) ^ 2 + (SSplinePoint(j).Y1 - SSplinePoint(j - 1).Y1) ^ 2)
        Next j
        ' k2=1 solves for x and k2=2 for y, both against the same parameter values in SPx.
        For k2 = 1 To 2
            For k = 0 To Point - 1
                If k2 = 1 Then
                    SPy(k) = SSplinePoint(k).X1
                Else  'y軸のとき
                    SPy(k) = SSplinePoint(k).Y1
                End If
                SPx(k) = ST(k)
            Next k
            ' Forward elimination of the tridiagonal system for the interior second derivatives.
            ' Each row has diagonal 2, and its right side is 6 times the change in slope over the
            ' span of its two neighbouring intervals. Temp2 is the eliminated diagonal and F the
            ' eliminated right side. C3 carries the previous row's upper coefficient into the next
            ' row.
            k = 1
            Temp2 = 2
            C1 = (SPy(k + 1) - SPy(k)) / (SPx(k + 1) - SPx(k))
            C2 = (SPy(k) - SPy(k - 1)) / (SPx(k) - SPx(k - 1))
            C3 = (SPx(k + 1) - SPx(k)) / (SPx(k + 1) - SPx(k - 1))
            F = 6 * (C1 - C2) / (SPx(k + 1) - SPx(k - 1))
            SpA(k) = Temp2
            SpB(k) = F
            For k = 2 To Point - 2
                Y = (SPx(k) - SPx(k - 1)) / (SPx(k + 1) - SPx(k - 1))
                C1 = (SPy(k + 1) - SPy(k)) / (SPx(k + 1) - SPx(k))
                C2 = (SPy(k) - SPy(k - 1)) / (SPx(k) - SPx(k - 1))
                Y4 = 6 * (C1 - C2) / (SPx(k + 1) - SPx(k - 1))
                F = Y4 - Y * F / Temp2
                Temp2 = 2 - Y * C3 / Temp2
                SpA(k) = Temp2
                SpB(k) = F
            Next k
            ' Back substitution starts from the last interior knot. M at both end knots is 0, the
            ' natural-spline end condition.
            k = Point - 2
            M(k + 1) = 0
            Y1 = SpB(k) / SpA(k)
            M(k) = Y1
            For k = Point - 3 To 1 Step -1
                C3 = (SPx(k + 1) - SPx(k)) / (SPx(k + 1) - SPx(k - 1))
                Y1 = (SpB(k) - C3 * Y1) / SpA(k)
                M(k) = Y1
            Next k
            M(0) = 0
            For j = 0 To Point - 1
                If k2 = 1 Then
                    m1(j) = M(j)
                Else
                    m2(j) = M(j)
                End If
            Next j
        Next k2

        ' The parameter starts at ST(0) and advances in steps of 0.6 times SsRitu, so larger
        ' SsRitu values sample more coarsely. Both axes are evaluated with the cubic spline
        ' formula in L2 (distance to the segment end) and RT (distance from the segment start).
        i = ST(0)
        For j = 1 To Point

            Do While i < ST(j)
                L = ST(j) - ST(j - 1)
                L2 = ST(j) - i
                RT = i - ST(j - 1)
                ' Second-derivative terms plus linear interpolation of the knot values. At RT=0
                ' the cubic terms vanish and Y2 equals the start knot's x coordinate.
                C1 = m1(j - 1) * ((L2 ^ 3 / L - L2 * L) / 6)
                C2 = m1(j) * ((RT ^ 3 / L - RT * L) / 6)
                C3 = L2 * SSplinePoint(j - 1).X1 / L
                y5 = RT * SSplinePoint(j).X1 / L
                Y2 = C1 + C2 + C3 + y5
                y7 = m2(j - 1) * ((L2 ^ 3 / L - L2 * L) / 6)
                Y6 = m2(j) * ((RT ^ 3 / L - RT * L) / 6)
                C2 = L2 * SSplinePoint(j - 1).Y1 / L
                C3 = RT * SSplinePoint(j).Y1 / L
                F = y7 + Y6 + C2 + C3
                If Math.Abs(SelDownx - Y2) < SelectGosa Then
                    If Math.Abs(SelDowny - F) < SelectGosa Then
                        SSpline = True
                        Exit Function
                    End If
                End If
                i = i + 0.6 * SsRitu
            Loop
        Next j
        Exit Function
    End Function
    ''' <summary>
    ''' Collects knots while SpDraw is True. Each type 5 element adds its start point, and once the
    ''' count reaches DumyPoint(0).angle the element's end point is added too. Example with angle 3:
    ''' three elements fill slots 0 to 2, and the third also writes its end point into slots 3 and
    ''' 4, leaving SpPointCount at 4.
    ''' </summary>
    Private Sub SStockSpline()
        If SpDraw = True Then
            SSplinePoint(SpPointCount).X1 = Databuff1.X1
            SSplinePoint(SpPointCount).Y1 = Databuff1.Y1
            SpPointCount = SpPointCount + 1
            If DumyPoint(0).angle = SpPointCount Then
                SSplinePoint(SpPointCount).X1 = Databuff1.X2
                SSplinePoint(SpPointCount).Y1 = Databuff1.Y2
                SpPointCount = SpPointCount + 1
                SSplinePoint(SpPointCount).X1 = Databuff1.X2
                SSplinePoint(SpPointCount).Y1 = Databuff1.Y2
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the direction of (ParamX, ParamY) in radians, between -π/2 and 3π/2. For example
    ''' (-1,-1) gives π+π/4, and (1,-1) gives -π/4, which callers shift into 0 to 2π. On the y axis
    ''' it gives π/2 for positive y and 3π/2 otherwise, including the origin.
    ''' </summary>
    Function CreateRad(ByRef ParamX As Single, ByRef ParamY As Single) As Single
        On Error GoTo L0
        If ParamX < 0 Then
            If ParamY <> 0 Then
                CreateRad = Math.PI + Math.Atan(ParamY / ParamX)
            Else
                CreateRad = Math.PI
            End If
        ElseIf ParamX > 0 Then
            If ParamY <> 0 Then
                CreateRad = Math.Atan(ParamY / ParamX)
            Else
                CreateRad = 0
            End If
        ElseIf ParamY > 0 Then 'YがRになるとき
            CreateRad = Math.PI / 2
        Else
            CreateRad = Math.PI * 3 / 2
        End If
L0:
    End Function
    ''' <summary>
    ''' Shifts all four edges of E_Mindata.Bounds by the same offset. The change lasts only if
    ''' E_Mindata is written back, as DataChangeAll does with SetMim.
    ''' </summary>
    Public Sub MimBoundChange(ByRef H_x As Single, ByRef H_y As Single)
        E_Mindata.Bounds.rectLeft = E_Mindata.Bounds.rectLeft + H_x
        E_Mindata.Bounds.Top = E_Mindata.Bounds.Top + H_y
        E_Mindata.Bounds.rectRight = E_Mindata.Bounds.rectRight + H_x
        E_Mindata.Bounds.bottom = E_Mindata.Bounds.bottom + H_y
    End Sub
    ''' <summary>
    ''' Arc hit test on Databuff1, with the centre at (X2, Y2), the start point at (X1, Y1) and the
    ''' sweep in degrees in angle. The click must be within SelectGosa of the radius and its
    ''' direction inside the swept range.
    ''' </summary>
    Private Function SArc() As Boolean
        On Error Resume Next
        SArc = False
        Dim X1 As Single
        Dim Y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim Startx As Single
        Dim Y As Single
        Dim Startk As Double
        Dim Endk As Double
        Dim R As Double
        Dim rad As Single

        Dim x3 As Single
        Dim Y3 As Single

        Dim Sweep As Single
        With Databuff1
            X1 = .X1
            Y1 = .Y1
            X2 = .X2
            Y2 = .Y2
            Startx = X1 - X2
            Y = Y1 - Y2
            rad = Math.Sqrt(Startx * Startx + Y * Y)
            x3 = SelDownx - X2
            Y3 = SelDowny - Y2
            Sweep = Math.Sqrt(x3 ^ 2 + Y3 ^ 2)
            If Math.Abs(rad - Sweep) > SelectGosa Then Exit Function
            Sweep = Math.Abs(.angle * Math.PI / 180)
            Startk = CreateRad(Startx, Y)
            Endk = Startk + Sweep
            ' A negative sweep becomes the equivalent positive range ending at the start
            ' direction, so the test below only handles counter-clockwise ranges.
            If .angle < 0 Then
                R = Startk
                Startk = R - Sweep
                Endk = R
            End If
            If Startk > 2 * Math.PI Then
                Startk = Startk - 2 * Math.PI
            ElseIf Startk < 0 Then
                Startk = 2 * Math.PI + Startk
            End If
            If Endk > 2 * Math.PI Then
                Endk = Endk - 2 * Math.PI
            ElseIf Endk < 0 Then
                Endk = 2 * Math.PI + Endk
            End If
            Sweep = CreateRad(x3, Y3)
            If Sweep > 2 * Math.PI Then 'YがRになるとき
                Sweep = Sweep - 2 * Math.PI
            ElseIf Sweep < 0 Then
                Sweep = 2 * Math.PI + Sweep
            End If
            ' R < 0 means the range wraps past angle 0. Example: start 350° and sweep 20° give an
            ' end of 10°, so R is about -5.93. A click at 355° gives rad about 0.09 > 0 and a
            ' click at 5° gives rad about -6.02 < R, both hits. A click at 180° gives about -2.97
            ' and misses.
            R = Endk - Startk
            rad = Sweep - Startk
            If R < 0 Then    '最小が０度から角度
                If rad > 0 Then SArc = True
                If rad < R Then SArc = True
            Else       '大きいとき
                If rad < R And rad > 0 Then SArc = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Circle hit test with the centre at (X1, Y1) and the radius equal to the absolute value of
    ''' angle. Example: radius 10, click 11 from the centre and SelectGosa 2 give |10 - 11| = 1 &lt;
    ''' 2, a hit.
    ''' </summary>
    Private Function SCircle() As Boolean
        On Error Resume Next
        SCircle = False
        Dim X1 As Single
        Dim Y1 As Single
        Dim R As Single
        Dim x3 As Single
        Dim Y3 As Single
        Dim d As Single
        With Databuff1
            X1 = .X1
            Y1 = .Y1
            R = Math.Abs(.angle)
            x3 = SelDownx - X1
            Y3 = SelDowny - Y1
            d = Math.Sqrt(x3 ^ 2 + Y3 ^ 2)
            If Math.Abs(R - d) < SelectGosa Then SCircle = True
        End With
    End Function
    ''' <summary>
    ''' Returns the address of the first element of the mim that the click hits, or IntPtr.Zero when
    ''' none does. Each element is loaded into Databuff1, shifted by the current group offset, and
    ''' tested by type. Type 6 elements bracket a spline run; its type 5 elements are collected
    ''' rather than tested as lines, and the spline is tested when the closing type 6 arrives. The
    ''' caller sets SelDownx, SelDowny, SelectGosa and E_Groupdata beforehand.
    ''' </summary>
    Public Function SMimSelect(ByRef LMimdata As M_MinData) As IntPtr
        Dim FPoint As IntPtr
        Dim GPoint As IntPtr
        Dim j As Short 'ミムの数
        Dim fen As Short
        FPoint = LMimdata.Lpstart
        For j = 1 To LMimdata.uiCount
            GPoint = FPoint
            GetEle2(Databuff1, FPoint)   'データの取り出し
            GoroupChange()
            FPoint = Databuff1.Lpafter
            fen = (Databuff1.Uiflag And 14) / 2 '段差フラグの確認
            ' The layer is the mim's, the same on every pass. A hidden layer therefore ends the
            ' loop after the first element is loaded, and IntPtr.Zero is returned with nothing
            ' tested.
            If LayerDataEdit.checkLayerShow(LMimdata.uiLayerID, layerTableData(Eizumenid)) = False Then Exit For
            With Databuff1
                Select Case .uiType
                    Case 1
                        If Sline() Then Return GPoint
                    Case 2
                        If SArc() Then Return GPoint
                    Case 3
                        If SCircle() Then Return GPoint
                    Case 4
                        If SElipse() Then Return GPoint
                    Case 5
                        If SpDraw Then
                            Call SStockSpline()
                        Else
                            If Sline() Then Return GPoint
                        End If
                    Case 6
                        If SSpDumy() Then Return GPoint
                    Case 7
                        If SText() Then Return GPoint
                End Select
            End With
        Next
    End Function
    ''' <summary>
    ''' Handles the type 6 elements that bracket a spline. The opening one is copied to
    ''' DumyPoint(0), and a non-zero angle sizes SSplinePoint to angle+2 slots and turns collection
    ''' on. The closing one is copied to DumyPoint(1), turns collection off, runs SSpline over
    ''' angle+1 knots when the array has more than one slot, and then empties it. Only the closing
    ''' element can return True.
    ''' </summary>
    Private Function SSpDumy() As Boolean
        If SpDraw = True Then
            DumyPoint(1).uiType = Databuff1.uiType
            DumyPoint(1).X1 = Databuff1.X1
            DumyPoint(1).Y1 = Databuff1.Y1
            DumyPoint(1).X2 = Databuff1.X2
            DumyPoint(1).Y2 = Databuff1.Y2
            DumyPoint(1).angle = Databuff1.angle
            DumyPoint(1).Uiflag = Databuff1.Uiflag
            SpDraw = False

            If UBound(SSplinePoint) <> 0 Then
                SSpDumy = SSpline(DumyPoint(0).angle + 1)
            End If
            ReDim SSplinePoint(0)
            SpPointCount = 0
        Else
            DumyPoint(0).uiType = Databuff1.uiType
            DumyPoint(0).X1 = Databuff1.X1
            DumyPoint(0).Y1 = Databuff1.Y1
            DumyPoint(0).X2 = Databuff1.X2
            DumyPoint(0).Y2 = Databuff1.Y2
            DumyPoint(0).angle = Databuff1.angle
            DumyPoint(0).Uiflag = Databuff1.Uiflag
            If DumyPoint(0).angle <> 0 Then
                ReDim SSplinePoint(DumyPoint(0).angle + 1)
                SpDraw = True
            End If
            SpPointCount = 0
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Ellipse hit test with the centre at (X1, Y1), semi-axes X2 and Y2, and rotation angle in
    ''' degrees. H is the ellipse's polar radius in the click's direction, and the point at that
    ''' radius is compared with the click on both axes. Example: semi-axes 10 and 5, no rotation,
    ''' click straight to the right: H = 50 / √(0 + 25) = 10, so the test point is (X1+10, Y1).
    ''' </summary>
    Private Function SElipse() As Boolean
        On Error Resume Next
        SElipse = False
        Dim X1 As Single
        Dim Y1 As Single
        Dim Startk As Single
        Dim sx As Single
        Dim sY As Single
        Dim H As Single
        Dim I2 As Single
        Dim C1 As Single
        Dim C2 As Single
        X1 = Databuff1.X1 '中心座標を求める
        Y1 = Databuff1.Y1
        sx = SelDownx - X1
        sY = SelDowny - Y1
        Startk = CreateRad(sx, sY) 'XYがラジアンになる
        If Startk > 2 * Math.PI Then 'YがRになるとき
            Startk = Startk - 2 * Math.PI
        ElseIf Startk < 0 Then
            Startk = 2 * Math.PI + Startk
        End If
        C1 = Databuff1.X2
        C2 = Databuff1.Y2
        I2 = Databuff1.angle * Math.PI / 180   'ラジアンになる
        H = (C1 * C2 / (Math.Sqrt(C1 ^ 2 * Math.Sin(Startk - I2) ^ 2 + C2 ^ 2 * Math.Cos(Startk - I2) ^ 2)))
        sx = X1 + H * Math.Cos(Startk) '選択された位置の１８０度の位置に対する半径の求める。
        sY = Y1 + H * Math.Sin(Startk)
        If Math.Abs(SelDownx - sx) < SelectGosa Then
            If Math.Abs(SelDowny - sY) < SelectGosa Then
                SElipse = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Resets the shared edit state to freshly initialised records and empties ReadEleData. On
    ''' Error Resume Next lets the remaining assignments run even if the late-bound EDrawObj
    ''' assignment fails.
    ''' </summary>
    Public Sub Shokika1()
        Dim GD As New M_GroupData
        GD.Initialize()
        Dim MD As New M_MinData
        MD.Initialize()
        Dim DE As New DataElement
        DE.Initialize()
        On Error Resume Next
        SView = False
        E_Groupdata = GD
        E_Mindata = MD
        Databuff1 = DE
        iReadcount = 0
        ReDim ReadEleData(0)
        EDrawObj.H_flag = &H0
        EsMinix = 0
        EsMiniy = 0
    End Sub


    ''' <summary>
    ''' Sets the catch correction of the current drawing from its CatchFlag, dividing yokohaba and
    ''' tatehaba by SsRitu. Example: yokohaba 200, tatehaba 100, SsRitu 2 and flag 4 give X = -50
    ''' and Y = 25. Flags other than 0 to 4 leave the stored values unchanged.
    ''' </summary>
    Public Sub CatchHosei()
        With UNewfig(Eizumenid)
            Select Case .CatchFlag
                Case 0
                    .ECatchHoseiX = 0
                    .ECatchHoseiY = 0
                Case 1
                    .ECatchHoseiX = 0
                    .ECatchHoseiY = tatehaba / SsRitu
                Case 2
                    .ECatchHoseiX = -yokohaba / SsRitu
                    .ECatchHoseiY = tatehaba / SsRitu
                Case 3
                    .ECatchHoseiX = -yokohaba / SsRitu
                    .ECatchHoseiY = 0
                Case 4
                    .ECatchHoseiX = -yokohaba / SsRitu / 2
                    .ECatchHoseiY = tatehaba / SsRitu / 2
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Places the working point of jele3(0) at a corner or the centre of the seek extents, chosen
    ''' by EDrawObj.CatchFlag and divided by SsRitu. Example for flag 4: ESeekminix 40, yokohaba 200
    ''' and SsRitu 2 give WK_HL = (40 + 100) / 2 = 70.
    ''' </summary>
    Public Sub EditCatchHosei()

        With jele3(0)
            Select Case CShort(EDrawObj.CatchFlag)
                Case 0
                    .WK_HL = ESeekminix / SsRitu
                    .WK_VR = ESeekminiy / SsRitu
                Case 1
                    .WK_HL = ESeekminix / SsRitu
                    .WK_VR = ESeekmaxy / SsRitu
                Case 2
                    .WK_HL = ESeekmaxx / SsRitu
                    .WK_VR = ESeekmaxy / SsRitu
                Case 3
                    .WK_HL = ESeekmaxx / SsRitu
                    .WK_VR = ESeekminiy / SsRitu
                Case 4
                    .WK_HL = (ESeekminix + yokohaba / 2) / SsRitu
                    .WK_VR = (ESeekminiy + tatehaba / 2) / SsRitu
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Moves Databuff1 by (x, y). Types 3, 4 and 7 move only their anchor (X1, Y1). Every other
    ''' type moves both points and the two Reserve values, which CInt rounds to whole numbers with
    ''' banker's rounding, so 2.5 becomes 2.
    ''' </summary>
    Public Sub Change_sel(ByRef x As Single, ByRef y As Single)
        With Databuff1
            If .uiType = 3 Then
                .X1 = .X1 + x
                .Y1 = .Y1 + y
            ElseIf .uiType = 4 Or .uiType = 7 Then
                .X1 = .X1 + x
                .Y1 = .Y1 + y
            Else
                .X1 = .X1 + x
                .Y1 = .Y1 + y
                .X2 = .X2 + x
                .Y2 = .Y2 + y
                .Reserve(0) = CInt(.Reserve(0) + x)
                .Reserve(1) = CInt(.Reserve(1) + y)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Moves the iReadcount elements chained from E_FirstAdress and writes each back in place. The
    ''' x offset is (x - Kitenx) * SsRitu - EsDMinix, and y is handled the same way. Example: x 15,
    ''' Kitenx 10, SsRitu 2 and EsDMinix 4 move each element by 6.
    ''' </summary>
    Public Sub DataChange(ByRef x As Single, ByRef y As Single)
        Dim Point3 As IntPtr
        Dim j As Integer
        Dim DDminix As Single
        Dim DDminiy As Single
        Point3 = E_FirstAdress
        For j = 0 To iReadcount - 1
            GetEle2(Databuff1, Point3)
            DDminix = (x - jele3(Eizumenid).Kitenx) * SsRitu - EsDMinix
            DDminiy = (y - jele3(Eizumenid).Kiteny) * SsRitu - EsDMiniy
            Change_sel(DDminix, DDminiy)
            SetEle(Point3, Databuff1, SizeOf(GetType(DataElement)))
            Point3 = Databuff1.Lpafter
        Next
    End Sub

    ''' <summary>
    ''' Shifts the whole drawing by (sMinix, sMiniy), walking every group record from Sog and moving
    ''' its bounds. A grouped record (uiGroupID not 0) only gets its OfsetX/OfsetY increased, and
    ''' fen is set to 0 so its mims and elements stay untouched; the offset is applied when they are
    ''' read, as GoroupChange does. For ungrouped records, each mim's bounds and each element are
    ''' moved and written back.
    ''' </summary>
    Public Sub DataChangeAll(ByRef sMinix As Single, ByRef sMiniy As Single)
        Dim Point3 As IntPtr
        Dim Point4 As IntPtr
        Dim Gpoint2 As IntPtr
        Dim j As Integer
        Dim j2 As Integer
        Dim fen As Integer
        Point3 = Etmemory(Eizumenid).Sog '書き込み開始点 Point3

        Do
            If Point3 = IntPtr.Zero Then Exit Do
            GetGroup2(E_Groupdata, Point3)
            E_Groupdata.Bounds.rectLeft = E_Groupdata.Bounds.rectLeft + sMinix
            E_Groupdata.Bounds.rectRight = E_Groupdata.Bounds.rectRight + sMinix
            E_Groupdata.Bounds.Top = E_Groupdata.Bounds.Top + sMiniy
            E_Groupdata.Bounds.bottom = E_Groupdata.Bounds.bottom + sMiniy
            fen = E_Groupdata.uiCount
            If E_Groupdata.uiGroupID <> 0 Then
                E_Groupdata.OfsetX = E_Groupdata.OfsetX + sMinix
                E_Groupdata.OfsetY = E_Groupdata.OfsetY + sMiniy
                fen = 0
            End If
            SetGroup(Point3, E_Groupdata, SizeOf(GetType(M_GroupData)))
            Point4 = E_Groupdata.Lpstart
            Point3 = E_Groupdata.Lpafter
            For j = 1 To fen 'カウントデータを持つ数を与える。
                GetMim2(E_Mindata, Point4) 'ミムデータの取り出し
                MimBoundChange(sMinix, sMiniy)
                SetMim(Point4, E_Mindata, SizeOf(GetType(M_MinData)))
                Gpoint2 = E_Mindata.Lpstart
                Point4 = E_Mindata.Lpafter
                For j2 = 1 To E_Mindata.uiCount 'カウントデータを持つ数を与える。
                    GetEle2(Databuff1, Gpoint2) 'データの取り出し
                    Change_sel(sMinix, sMiniy)
                    SetEle(Gpoint2, Databuff1, SizeOf(GetType(DataElement)))
                    Gpoint2 = Databuff1.Lpafter
                Next j2
            Next j
        Loop
    End Sub
    ''' <summary>
    ''' Clears both catch lists back to a single unused slot 0 and resets the cursor. It also zeroes
    ''' the working point and origin of jele3(0) and the seek extents.
    ''' </summary>
    Public Sub ShokikaK()
        SeekCount = 0
        ReDim SeekCatchdata(0)
        SeekCountGroup = 0
        ReDim SeekCatchGroup(0)
        MenuUNSet()
        EDrawObj.Cursor = MDIForm1.tempMouseIcon
        jele3(0).WK_HL = 0
        jele3(0).WK_VR = 0
        jele3(0).Kitenx = 0
        jele3(0).Kiteny = 0
        ESeekminix = 0
        ESeekminiy = 0
        ESeekmaxx = 0
        ESeekmaxy = 0
    End Sub

    ''' <summary>
    ''' Draws the next mim from simulationMimPtrList and advances simulateCount. It returns True
    ''' while entries remain, False once the list is exhausted, and repaints EDrawObj in every case.
    ''' For a grouped mim, the caught groups are searched for a matching uiGroupID so that
    ''' E_Groupdata holds that group's offset. An ungrouped mim is drawn with a zero offset.
    ''' </summary>
    Public Function Shumirate(ByRef Draw As Boolean) As Boolean

        If simulateCount >= simulationMimPtrList.Count Then
            Shumirate = False
            EDrawObj.Invalidate(False)
            Exit Function
        End If

        'グループ内の構成データ
        GetMim2(E_Mindata, simulationMimPtrList.Item(simulateCount).mimPtr)
        Dim i As Integer
        Dim j As Integer
        Dim point3 As IntPtr
        If E_Mindata.uiGroupID = 0 Then
            E_Groupdata.OfsetX = 0
            E_Groupdata.OfsetY = 0
        Else
            For i = 1 To UBound(SeekCatchGroup)
                GetGroup2(E_Groupdata, SeekCatchGroup(i))
                If E_Groupdata.uiGroupID = simulationMimPtrList.Item(simulateCount).groupID Then
                    Exit For
                End If
            Next
        End If
        ' Each element is loaded into Databuff1 before Mread4 is called, and the next link is then
        ' taken from Databuff1.
        point3 = E_Mindata.Lpstart
        For j = 0 To E_Mindata.uiCount - 1
            GetEle2(Databuff1, point3)
            Dataread2.Mread4(Eizumenid, SsRitu)
            ' 構成データの全てを描く
            point3 = Databuff1.Lpafter
        Next

        simulateCount += 1

        If simulateCount >= simulationMimPtrList.Count Then
            Shumirate = False
        Else
            Shumirate = True
        End If

        EDrawObj.Invalidate(False)
    End Function
    ''' <summary>
    ''' Line hit test between (X1, Y1) and (X2, Y2). The click is accepted when the products of its
    ''' offsets to the two ends are each below SelectGosa, which holds when it lies between the ends
    ''' on each axis or just outside them. Example: line (0,0)-(0,10), click (0.5, 5), SelectGosa 2:
    ''' 0.5 &lt; 2, and the products 0.25 and 5 × -5 = -25 are both below 2, a hit. Click (0, 12)
    ''' gives 12 × 2 = 24, a miss.
    ''' </summary>
    Private Function Sline() As Boolean
        Dim X1 As Single, Y1 As Single
        Dim J As Single, k As Single
        Dim H_x1 As Single
        Dim H_y1 As Single
        Dim H_x2 As Single
        Dim H_y2 As Single
        Sline = False
        X1 = Databuff1.X2 - Databuff1.X1
        Y1 = Databuff1.Y2 - Databuff1.Y1
        J = Math.Abs(X1)
        k = Math.Abs(Y1)
        ' Both extents under 0.1 treat the line as a point. A hit here stays True because the
        ' vertical branch that follows only ever sets True.
        If J < 0.1 And k < 0.1 Then
            If Math.Abs(Databuff1.X1 - SelDownx) < SelectGosa Then
                If Math.Abs(Databuff1.Y1 - SelDowny) < SelectGosa Then
                    Sline = True
                End If
            End If
        End If
        If J < 0.1 Then 'XがY軸上のとき
            If (Math.Abs(SelDownx - Databuff1.X1)) < SelectGosa Then
                H_x1 = SelDownx - Databuff1.X1
                H_y1 = SelDowny - Databuff1.Y1
                H_x2 = SelDownx - Databuff1.X2
                H_y2 = SelDowny - Databuff1.Y2
                If H_x1 * H_x2 < SelectGosa Then
                    If H_y1 * H_y2 < SelectGosa Then
                        Sline = True
                    End If
                End If
            End If
            Exit Function
        End If
        If k < 0.1 Then 'YがX軸上のとき
            If (Math.Abs(SelDowny - Databuff1.Y1)) < SelectGosa Then
                H_x1 = SelDownx - Databuff1.X1
                H_y1 = SelDowny - Databuff1.Y1
                H_x2 = SelDownx - Databuff1.X2
                H_y2 = SelDowny - Databuff1.Y2
                If H_x1 * H_x2 < SelectGosa Then
                    If H_y1 * H_y2 < SelectGosa Then
                        Sline = True
                    End If
                End If
            End If
            Exit Function
        End If
        ' For a sloped line, A_ is the slope and b the y-intercept. For slopes under 1 in
        ' magnitude the gap is measured vertically, otherwise horizontally, so it does not grow
        ' with steepness. Example: (0,0)-(10,5) gives A_ 0.5 and b 0, and click (4, 2.5) gives a
        ' gap of |2 - 2.5| = 0.5.
        Dim A_ As Single
        Dim b As Single
        Dim gosa As Single
        A_ = Y1 / X1
        b = Databuff1.Y1 - Databuff1.X1 * A_
        If Math.Abs(A_) < 1 Then
            gosa = Math.Abs(A_ * SelDownx + b - SelDowny)
        Else
            gosa = Math.Abs((SelDowny - b) / A_ - SelDownx)
        End If
        If gosa < SelectGosa Then
            H_x1 = SelDownx - Databuff1.X1
            H_y1 = SelDowny - Databuff1.Y1
            H_x2 = SelDownx - Databuff1.X2
            H_y2 = SelDowny - Databuff1.Y2
            If H_x1 * H_x2 < SelectGosa Then
                If H_y1 * H_y2 < SelectGosa Then
                    Sline = True
                    Exit Function
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Text hit test. The click is rotated by -angle degrees about the anchor (X1, Y1) into the
    ''' text's own frame. It must then fall strictly inside the box from X1 to X1 + X2 × TextValue
    ''' and from Y1 to Y1 + Y2.
    ''' </summary>
    Private Function SText() As Boolean
        Dim H_x As Single
        Dim H_y As Single
        Dim L As Single
        Dim radian As Single
        Dim cx As Single
        Dim cY As Single
        SText = False
        H_x = SelDownx - Databuff1.X1
        H_y = SelDowny - Databuff1.Y1
        L = Math.Sqrt(H_x ^ 2 + H_y ^ 2)
        radian = CreateRad(H_x, H_y)
        cx = Math.Cos(radian - Databuff1.angle / 180 * Math.PI)   'ラジアンへ変換
        cx = cx * L + Databuff1.X1
        cY = Math.Sin(radian - Databuff1.angle / 180 * Math.PI)   'ラジアンへ変換
        cY = cY * L + Databuff1.Y1
        If cx > Databuff1.X1 And cx < Databuff1.X1 + (Databuff1.X2 * Databuff1.TextValue) Then
            If cY > Databuff1.Y1 And cY < Databuff1.Y1 + Databuff1.Y2 Then
                SText = True
            End If
        End If
    End Function

End Module
