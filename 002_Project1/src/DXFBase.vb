' Loads a DXF drawing into the application's shared element buffers, layer list and block tables.
' dxfread first tries netDxf: it checks the file version, loads the document, builds the layer
' list with NetDxfTable and hands the blocks to NetDxfSection through NetDxfEntity. Files older
' than AutoCAD 2000, or any run-time error inside dxfread, lead to a yes/no prompt that can fall
' back to dxfreadOld, a line-by-line parser. That parser shares FileNum and Token with Table,
' Block and Entity. Each of these reads lines from the open file until its section's ENDSEC and
' leaves the last line in Token for the caller. After the pass, block inserts are resolved and the
' shared buffers are reset.
Imports netDxf

Friend Class DXFBase
    Dim testParam As Short = 0
    Private iInsertshapeID As Short


    ''' <summary>
    ''' Starts with a one-slot Elename array; slot 0 never holds a block because BlockShapeID is
    ''' incremented before each new block is stored, so the first block lands at index 1.
    ''' </summary>
    Sub New()
        Elename = New T_Elename(0) {}
        BlockShapeID = 0
    End Sub

    Public DxfSec As DxfSection

    ''' <summary>
    ''' Reads through DxfSec, which dxfreadOld creates; before that DxfSec is Nothing and the getter
    ''' throws.
    ''' </summary>
    Public ReadOnly Property InsertshapeID As Short
        Get
            Return DxfSec.InsertshapeID
        End Get
    End Property

    Public Property DataMember() As String
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public BlockShapeID As Short

    ''' <summary>
    ''' Parses the BLOCKS section until ENDSEC. Each BLOCK opens a new Elename entry named by group
    ''' code 2, its entities are parsed by DxfSec and moved into that entry, and ENDBLK stores the
    ''' element count. This method has no handler, so reading past the file end raises an error that
    ''' reaches the handler in dxfreadOld.
    ''' </summary>
    Private Sub Block()
        Dim i As Short
        Dim flag As Boolean
        EBlockFlag = True
        Do
            Token = LineInput(FileNum)
            i = chkGcode(Token)
            ' Group code 0 means the next line is an object type; only ENDSEC and BLOCK are acted
            ' on here, and any other type is skipped by reading on.
            If i = 0 Then
                'ブロックの終了判定
                Token = LineInput(FileNum)
                If Token = "ENDSEC" Then
                    EBlockFlag = False
                    Exit Do
                ElseIf Token = "BLOCK" Then
                    Do
                        'グループコードを取得する必要が有るのか？
                        i = chkGcode(Token)
                        If i <> 0 Then Token = LineInput(FileNum)
                        Dim sToken As String = Nothing
                        '図形名の取得
                        'ブロックの中身の取得(0〜0001)
                        Do
                            i = chkGcode(Token)
                            ' Group code 2 carries the block name: the Elename array grows by one,
                            ' BlockShapeID points at the new slot, and its element buffer is reset
                            ' to one initialised entry so that Mmove.Buffcount counts from zero.
                            If i = 2 Then
                                Token = LineInput(FileNum)
                                If testParam = 20 Then
                                    If Token = "$PAPER_SPACE" Then
                                        testParam = 0
                                    End If
                                End If
                                ReDim Preserve Elename(UBound(Elename) + 1)
                                BlockShapeID = BlockShapeID + 1
                                Elename(BlockShapeID).Fukugouname = Token
                                ReDim Preserve Elename(DxfB.BlockShapeID).Elebuff(0)
                                'ElenameEleBuff()の初期化
                                If IsNothing(Elename(DxfB.BlockShapeID).Elebuff(0).Reserve) Then
                                    Elename(DxfB.BlockShapeID).Elebuff(0).Initialize()
                                End If
                                Mmove.Buffcount = 0
                                flag = False
                                Exit Do
                            ElseIf i = 3 Then
                                Token = LineInput(FileNum)
                                ' Names given under code 3 that begin with "*D" set LayerFlag to
                                ' 2, which stays until ENDBLK clears it.
                                If Left(Token, 2) = "*D" Then
                                    LayerFlag = 2
                                End If
                                flag = False
                                Exit Do
                            ElseIf i = 0 Then
                                Token = LineInput(FileNum)
                                ' ENDBLK closes the block: the number of elements Mmove moved in
                                ' is saved as EleCount, and flag True leaves both inner loops so
                                ' the outer loop reads the next group code. A block whose entities
                                ' added nothing to Buffcount ends with EleCount 0, which
                                ' dxfreadOld later uses to find blocks still to be filled.
                                If Token = "ENDBLK" Then
                                    Elename(BlockShapeID).EleCount = Mmove.Buffcount
                                    Mmove.Buffcount = 0
                                    LayerFlag = Nothing
                                    flag = True
                                    Exit Do
                                End If
                                sToken = Token
                                ' Other types are entity names. A parsed entity goes into the
                                ' block buffer through ELEMove. An INSERT reported through
                                ' InsertFlag goes through ShapeTOShape, and the flag is cleared
                                ' for the next entity. Anything else stops the scan.
                                flag = DxfSec.Dxf_E_read
                                If flag Then
                                    Mmove.ELEMove()
                                ElseIf DxfSec.InsertFlag Then
                                    Mmove.ShapeTOShape()
                                    DxfSec.InsertFlag = False
                                Else
                                    'エラーの場合の強制終了処理
                                    Exit Do
                                End If
                            Else
                                flag = False
                                Exit Do
                            End If
                        Loop
                        If flag Then Exit Do
                        ' When the scan stopped right after an INSERT, the current block appends
                        ' the index of the latest block composite figure to its CompFigureNo list;
                        ' e.g. with CompFigureCount 2 the array grows to indexes 0..2, slot 2 gets
                        ' BlockCompFiguresCount - 1, and the count becomes 3.
                        If sToken = "INSERT" Then
                            ReDim Preserve Elename(DxfB.BlockShapeID).CompFigureNo(Elename(DxfB.BlockShapeID).CompFigureCount)
                            Elename(DxfB.BlockShapeID).CompFigureNo(Elename(DxfB.BlockShapeID).CompFigureCount) = BlockCompFiguresCount - 1
                            Elename(DxfB.BlockShapeID).CompFigureCount = Elename(DxfB.BlockShapeID).CompFigureCount + 1
                        End If
                    Loop
                End If
            End If
            ' Lets the UI run between records; if NextData became set meanwhile, Err.Raise(1)
            ' jumps to the handler in dxfreadOld, which clears the flags without showing a
            ' message.
            If DoEventsFlag Then
                Application.DoEvents()
                If NextData Then Err.Raise(1)
            End If
        Loop
    End Sub


    ''' <summary>
    ''' Returns True when netDxf has read the layers and entities; on False the caller can tell a
    ''' declined old-format read by OldDxfReadCancel. The error flags are cleared first so the
    ''' messages at ReadError reflect only this read.
    ''' </summary>
    Public Function dxfread(ByRef fname As String) As Boolean
        CounterOverErr = False
        PathCountOver = False
        OldDxfReadCancel = False

        ' Any run-time error from here on, including a file netDxf cannot load, goes to the
        ' old-format prompt rather than ReadError.
        On Error GoTo OldDxf

        Dim dxfversion As Boolean
        Dim result As Header.DxfVersion = DxfDocument.CheckDxfFileVersion(fname, dxfversion)

        ' Versions older than AutoCAD 2000 are not handed to netDxf, so they go straight to the
        ' prompt.
        If result < Header.DxfVersion.AutoCad2000 Then GoTo OldDxf


        Dim dxfind As DxfDocument = DxfDocument.Load(fname)

        If dxfind Is Nothing Then GoTo ReadError

        If NetDxfTable(dxfind) = False Then GoTo ReadError

        If NetDxfEntity(dxfind) = False Then GoTo ReadError

        ' In read type 1 the layers are gathered in DXFReadLayerList during reading and only now
        ' copied into DXFreadL, leaving the list empty for the next read.
        If INIFileData.DXF.DXFReadType = 1 Then
            DXFreadL = DXFReadLayerList.ToArray
            DXFReadLayerList.Clear()
        End If

        Return True

OldDxf:

        ' Yes hands the file to the line parser and returns its result, and No records the cancel;
        ' a response that is neither falls through to ReadError.
        Dim rtn As DialogResult = MsgBox(My.Resources.str1444, vbExclamation Or vbYesNo, My.Resources.str0450)
        If rtn = DialogResult.No Then
            OldDxfReadCancel = True
            Return False
        ElseIf rtn = DialogResult.Yes Then
            Return dxfreadOld(fname)
        End If

ReadError:
        ' The counter-overflow message takes priority over the path-count message, and the generic
        ' read error is shown otherwise.
        If CounterOverErr Then
            MsgBox(My.Resources.str1254, vbExclamation)
        Else
            If PathCountOver Then
                MsgBox(My.Resources.str1441, vbExclamation)
            Else
                MsgBox(My.Resources.str1148, vbExclamation)
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Builds the layer list for the chosen read type. The TEXT_sorted and DIMENTION_sorted layers
    ''' are added first when their settings are on and GetDXFLayerID returns -1 for that name. Read
    ''' type 0 then appends each visible document layer, with its RGB color at alpha 255, and
    ''' replaces DXFreadL. Read type 1 only seeds DXFReadLayerList.
    ''' </summary>
    Private Function NetDxfTable(document As DxfDocument) As Boolean
        Try
            Dim result As New List(Of DXFLayer)
            Dim li As New DXFLayer
            Dim layerid As Short = -1


            FavSettingsOpen()


            If INIFileData.DXF.DXFReadType = 0 Then


                ReDim DXFreadL(0)

                ' Settings 18 and 20 switch the two sorted layers on; 17 and 19 hold their colors.
                If Setup.FavSettings(18, 0).Value = 1 Then
                    layerid = GetDXFLayerID("TEXT_sorted")
                    If layerid = -1 Then
                        li.Name = "TEXT_sorted"
                        li.Color = CInt(Setup.FavSettings(17, 0).Value)
                        result.Add(li)
                    End If
                End If

                If Setup.FavSettings(20, 0).Value = 1 Then
                    layerid = GetDXFLayerID("DIMENTION_sorted")
                    If layerid = -1 Then
                        li.Name = "DIMENTION_sorted"
                        li.Color = CInt(Setup.FavSettings(19, 0).Value)
                        result.Add(li)
                    End If
                End If

                ' Hidden layers are left out; e.g. layers 0, A (hidden) and B with only
                ' TEXT_sorted switched on give DXFreadL = TEXT_sorted, 0, B.
                For Each layer In document.Layers.Items()
                    If layer.IsVisible = False Then Continue For
                    li.Name = layer.Name
                    li.Color = GetARGBColor(255, layer.Color.R, layer.Color.G, layer.Color.B)

                    result.Add(li)
                Next
                DXFreadL = result.ToArray()


            ElseIf INIFileData.DXF.DXFReadType = 1 Then
                ' Read type 1 starts DXFReadLayerList empty and adds only the sorted layers here;
                ' dxfread copies the list into DXFreadL after the entities are read.
                DXFReadLayerList.Clear()

                If Setup.FavSettings(18, 0).Value = 1 Then
                    layerid = GetDXFLayerID("TEXT_sorted")
                    If layerid = -1 Then
                        li.Name = "TEXT_sorted"
                        li.Color = CInt(Setup.FavSettings(17, 0).Value)
                        DXFReadLayerList.Add(li)
                    End If
                End If

                If Setup.FavSettings(20, 0).Value = 1 Then
                    layerid = GetDXFLayerID("DIMENTION_sorted")
                    If layerid = -1 Then
                        li.Name = "DIMENTION_sorted"
                        li.Color = CInt(Setup.FavSettings(19, 0).Value)
                        DXFReadLayerList.Add(li)
                    End If
                End If


            End If

            Return True

        Catch ex As Exception
            ' On any exception DXFreadL is left as a one-element array rather than a partial list.
            ReDim DXFreadL(0)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes every block of the document, with the model-space block name, to a new NetDxfSection
    ''' holding a single base setting; IsInsert is cleared beforehand. A False from Dxf_E_Read or
    ''' any exception makes dxfread show its read error.
    ''' </summary>
    Private Function NetDxfEntity(document As DxfDocument) As Boolean

        Try
            Dim section As New NetDxfSection()
            section.BaseSettings.Add(New NetDxfSection.BaseSetting(0, 0, 1, 1, 0))
            IsInsert = False

            If section.Dxf_E_Read(document.Blocks.Items.ToList(), netDxf.Blocks.Block.ModelSpace.Name) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True after a complete pass. It cleans up and returns False on any run-time error, on
    ''' CounterOverErr, or when a second pass again finds no ENTITIES section. DxfSec and both
    ''' composite-figure counters start fresh so inserts from an earlier read are not reused.
    ''' </summary>
    Public Function dxfreadOld(ByRef fname As String) As Boolean

        Dim ColorLayer As Boolean
        Dim secondRead As Boolean
        Dim n As Integer
        Dim eleno As Short
        Dim i As Short
        Dim j As Integer
        Dim slash As Boolean
        Dim result As Boolean

        On Error GoTo dxfreaderror
        DxfSec = Nothing
        DxfSec = New DxfSection
        CompFiguresCount = 0
        BlockCompFiguresCount = 0
        CounterOverErr = False

        Do
            ' Each pass, including the second, restarts the layer lists and reopens the file.
            ReDim DXFreadL(0)
            DXFReadLayerList.Clear()
            FileNum = FreeFile()
            FileOpen(FileNum, fname, OpenMode.Input)
            'ファイル形式の判定
            Token = LineInput(FileNum)
            ' The first line decides the format: a line shorter than three characters goes through
            ' DotDxfRead, exactly four through AshuDxfRead, and the file is then reopened from the
            ' start; any other length is parsed as is. A False result from either goes to the
            ' error handler.
            If Len(Token) < 3 Then
                FileClose(FileNum)
                result = DotDxfRead(fname)
                If result Then
                    FileNum = FreeFile()
                    FileOpen(FileNum, fname, OpenMode.Input)
                Else
                    GoTo dxfreaderror
                End If
            ElseIf Len(Token) = 4 Then
                FileClose(FileNum)
                result = AshuDxfRead(fname)
                If result Then
                    FileNum = FreeFile()
                    FileOpen(FileNum, fname, OpenMode.Input)
                Else
                    GoTo dxfreaderror
                End If
            End If

            '下・メインlループ（ＥＯＦまで）
            Dim lin As Long
            Dim li2 As Long
            lin = 0
            li2 = 0

            Do Until EOF(FileNum)
                lin = lin + 1
                If lin = 591 Then
                    li2 = li2 + 100
                    testParam = 20
                End If

                Token = LineInput(FileNum)
                ' A SECTION line is followed by group code 2 and the section name, hence two
                ' reads. ColorLayer records that an ENTITIES section was seen.
                If Token = "SECTION" Then
                    Token = LineInput(FileNum)
                    Token = LineInput(FileNum)
                    If Token = "TABLES" Then
                        Call Table()
                    ElseIf Token = "BLOCKS" Then
                        Call Block()
                    ElseIf Token = "ENTITIES" Then
                        ColorLayer = True
                        Call Entity()
                    End If
                    ' CounterOverErr set during any section abandons the read with its own
                    ' message.
                    If CounterOverErr Then GoTo dxfreaderror
                End If
                If Token = "EOF" Then
                    Exit Do
                End If
            Loop
            FileClose(FileNum)

            Do
                ' Blocks are visited from the last to the first, and those with EleCount 0 are
                ' filled by ShapeInsertBlock; j counts the calls that return False.
                If CompFiguresCount > 0 Then
                    j = 0
                    For eleno = DxfB.BlockShapeID To 1 Step -1
                        If Elename(eleno).EleCount = 0 Then
                            slash = Mmove.ShapeInsertBlock(eleno)
                            If slash = False Then
                                j = j + 1
                            End If
                        End If
                    Next

                    ' If any call failed and a block still has EleCount 0, the pass repeats
                    ' through Continue Do. n is never reset, so after 10000 repeats in total the
                    ' loop stops retrying and goes on to placement; e.g. a block that can never be
                    ' filled causes exactly 10000 repeats.
                    If j > 0 Then
                        For eleno = 1 To DxfB.BlockShapeID
                            If Elename(eleno).EleCount = 0 Then
                                If n < 10000 Then
                                    n = n + 1
                                    Continue Do
                                Else
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' Each composite figure is placed using the first block whose name matches its
                    ' InsertName; a figure with no matching block is skipped.
                    For eleno = 0 To CompFiguresCount - 1
                        For i = 1 To DxfB.BlockShapeID
                            If CompFigures(eleno).InsertName = Elename(i).Fukugouname Then
                                Mmove.ShapeMoveInsert(i)
                                Exit For
                            End If
                        Next
                    Next
                End If
                Exit Do
            Loop

            ' Block and insert tables are emptied after each pass so that the next read, or the
            ' second pass, starts again from slot 0.
            ReDim Elename(0)
            Elename(0).Elebuff = New DataElement(0) {}
            If IsNothing(Elename(0).Elebuff(0).Reserve) Then
                Elename(0).Elebuff(0).Initialize()
                ReDim Elename(0)
                Elename(0).Elebuff = New DataElement(0) {}
                If IsNothing(Elename(0).Elebuff(0).Reserve) Then
                    Elename(0).Elebuff(0).Initialize()
                End If
            End If
            ReDim Elename(0).CompFigureNo(0)
            ReDim CompFigures(0)
            ReDim BlockCompFigures(0)
            BlockShapeID = 0
            Mmove.Buffcount = 0
            ' When auto grouping is on, the group id is advanced once per pass.
            If jele3(Eizumenid).AutoGroup <> 0 Then
                Etmemory(Eizumenid).Gid = Etmemory(Eizumenid).Gid + 1
            End If
            Mmove.Buffcount = 0
            Mmove.First_Ele = False
            Token = Nothing
            ' Without an ENTITIES section the file is processed with OptionDxfRead and parsed once
            ' more; a second miss ends in the error handler.
            If ColorLayer Then Exit Do
            If secondRead Then GoTo dxfreaderror
            secondRead = True
            OptionDxfRead(fname)
        Loop

        If INIFileData.DXF.DXFReadType = 1 Then
            DXFreadL = DXFReadLayerList.ToArray
            DXFReadLayerList.Clear()
        End If

        Return True

' Reached by On Error, by a failed format helper, by CounterOverErr or by a second pass without
' entities. When NextData caused the stop, no message appears; the flags are cleared and
' ReClickFlag is set instead. All block state and the layer list are reset either way.
dxfreaderror:
        FileClose(FileNum)
        FileNum = Nothing

        If Not NextData Then

            If CounterOverErr Then
                MsgBox(My.Resources.str1254, MsgBoxStyle.Exclamation)
            Else
                MsgBox(My.Resources.str1148, MsgBoxStyle.Exclamation)
            End If
        Else
            DoEventsFlag = False
            NextData = False
            ReClickFlag = True
        End If

        ReDim Elename(0)
        Elename(0).Elebuff = New DataElement(0) {}
        If IsNothing(Elename(0).Elebuff(0).Reserve) Then Elename(0).Elebuff(0).Initialize()
        DXFReadLayerList.Clear()

        BlockShapeID = 0
        Mmove.Buffcount = 0

        Return False
    End Function

    ''' <summary>
    ''' Parses the ENTITIES section until ENDSEC or a counter overflow, sending each parsed entity
    ''' to Mmove.ak and each INSERT to Mmove.ShapeMove. i starts at 0, so the first pass examines
    ''' the line already in Token. A new line is read only after the inner loop stopped on a
    ''' non-zero group code; otherwise the current Token is examined again.
    ''' </summary>
    Private Sub Entity()
        Dim i As Short
        Dim flagchk As Boolean
        Do
            If i Then Token = LineInput(FileNum)

            Do
                i = chkGcode(Token)

                If i = 0 Then
                    Token = LineInput(FileNum)
                    If Token = "ENDSEC" Then Exit Sub

                    flagchk = DxfSec.Dxf_E_read

                    If CounterOverErr Then Exit Sub

                    If flagchk Then
                        Mmove.ak()

                    ElseIf DxfSec.InsertFlag Then
                        Mmove.ShapeMove()
                        DxfSec.InsertFlag = False
                    Else
                        ' A rejected entity is passed over when overflg is 1: the flag is cleared
                        ' and scanning goes on from Token; otherwise the inner loop ends.
                        If overflg = 1 Then
                            overflg = 0
                        Else
                            Exit Do
                        End If
                    End If
                Else
                    Exit Do
                End If
            Loop

            If DoEventsFlag Then
                Application.DoEvents()
                If NextData Then Err.Raise(1)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Read type 0 fills DXFreadL from the LAYER table. Group 70 sizes the array from the stated
    ''' count, and each entry's code 2 name resizes it with ReDim Preserve to the current counter.
    ''' E.g. a count of 3 first gives indexes 0..3, the first name makes it 0..0, and three complete
    ''' entries leave 0..2. Read type 1 only adds a placeholder layer named "Layer" with color 0.
    ''' </summary>
    Private Sub Table()
        Dim lcntr As Short
        Dim i As Short
        Dim lay As DXFLayer
        If INIFileData.DXF.DXFReadType = 0 Then
            Do
                Token = LineInput(FileNum)
                i = chkGcode(Token)
                If i = 0 Then
                    Token = LineInput(FileNum)
                    If Token = "ENDSEC" Then Exit Do
                ElseIf i = 2 Then
                    Token = LineInput(FileNum)
                    If Token = "LAYER" Then
                        Do
                            Token = LineInput(FileNum)
                            i = chkGcode(Token)
                            If i = 0 Then
                                Token = LineInput(FileNum)
                                If Token = "LAYER" Then
                                    Do
                                        Token = LineInput(FileNum)
                                        i = chkGcode(Token)
                                        If i = 2 Then
                                            'レイヤー名の取得
                                            Token = LineInput(FileNum)
                                            ReDim Preserve DXFreadL(lcntr)
                                            DXFreadL(lcntr).Name = Token
                                            '下・５番コード（ＣＯＬＯＲ）の取得
                                        ElseIf i = 62 Then
                                            ' Code 62 stores the converted color and completes the
                                            ' entry; an entry without it keeps this loop running,
                                            ' so the next code 2 name overwrites the same slot.
                                            Token = LineInput(FileNum)
                                            DXFreadL(lcntr).Color = SetDxfToCamColor(CInt(Token))
                                            lcntr = lcntr + 1
                                            Exit Do
                                        End If
                                    Loop

                                ElseIf Token = "ENDTAB" Then
                                    Exit Do
                                End If
                            ElseIf i = 70 Then
                                Token = LineInput(FileNum)
                                ReDim DXFreadL(CShort(Token))
                                lcntr = 0
                            End If
                        Loop
                    End If
                End If
            Loop
        ElseIf INIFileData.DXF.DXFReadType = 1 Then
            lay.Name = "Layer"
            lay.Color = 0
            DXFReadLayerList.Add(lay)
        End If
    End Sub

End Class
