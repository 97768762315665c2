' Keeps two views of each drawing's layers in step: a managed table (layerTableData, one List(Of
' LayerTable) per drawing id) and a doubly linked chain of native M_Layer records reached through
' Etmemory, whose mim records form per-layer chains. Importing DXF layers runs
' SetReadLayerDataSetIndex to map each read layer to a table position, appends the new entries,
' rewrites element layer ids, and then regroups elements. Create, delete, renumber and move
' operations change both the table and the native chains, and they check the table first with
' CheckLayerDataExists. Many lookups return a list position, which is not the same thing as a
' layerID.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Module LayerDataEdit

    ''' <summary>
    ''' Condition ids stored in LayerTable.conditionID: 0 means no condition, -1 marks the tombo
    ''' layer found by getTomboLayerIDFromLayerData, and -2 marks the comment layer made by
    ''' CreateCommentLayer.
    ''' </summary>
    Public Const NO_CONDITION_ID As Short = 0
    Public Const TOMBO_CONDITION_ID As Short = -1
    Public Const COMMENT_CONDITION_ID As Short = -2
    Public CommentLayerID As Short = -1
    ''' <summary>
    ''' The three return codes of CheckLayerDataExists: the drawing has at least one entry, the
    ''' drawing has no slot in layerTableData, or the slot exists but is empty.
    ''' </summary>
    Public Const LAYER_EXIST As Short = 0
    Public Const NOLAYER_ZUMEN As Short = -1
    Public Const NOLAYER_COUNT0 As Short = -2
    ''' <summary>
    ''' Upper bound on layer table positions. ReadLayerDataSet and SetReadLayerDataSetIndex stop the
    ''' import when it is reached.
    ''' </summary>
    Public Const MAXLAYER_COUNT As Short = 100
    Public Const TEXT_LAYER_NAME As String = "TEXT_sorted"
    Public Const DIMENTION_LAYER_NAME As String = "DIMENTION_sorted"
    ''' <summary>
    ''' CreateCommentLayer looks for this exact name (case-sensitive) to avoid creating a second
    ''' comment layer.
    ''' </summary>
    Public Const COMMENT_LAYER_NAME As String = "CAMLINK2_comment"
    Public Const COMMENT_NO_READ As Short = 0
    Public Const COMMENT_EXIST As Short = 1
    Public Const COMMENT_NOT_EXIST As Short = 2

    Public ChangedConditionName As String = ""

    ''' <summary>
    ''' Grows layerTableData until index zumenID exists. Example: Count 0 and zumenID 2, so the
    ''' first call adds one list (Count 1) and the loop from 1 to 2 adds two more (Count 3). When
    ''' Count is already greater than zumenID, the loop range is empty and nothing is added.
    ''' </summary>
    Public Sub addLayerTable(ByVal zumenID As Short)
        If layerTableData.Count = 0 Then
            addLayerTableNewInstantiation()
        End If
        For i As Integer = layerTableData.Count To zumenID
            addLayerTableNewInstantiation()
        Next
    End Sub

    ''' <summary>
    ''' Appends one empty per-drawing layer list. Existing slots are never replaced.
    ''' </summary>
    Private Sub addLayerTableNewInstantiation()
        Dim test As New List(Of LayerTable)
        layerTableData.Add(test)
    End Sub

    ''' <summary>
    ''' Loads DXFreadL into the table. For drawing 0 it rebuilds the table with layerID equal to the
    ''' DXFreadL position. For other drawings it merges the read layers into the existing table,
    ''' remaps element layer ids, and saves an undo copy. The result stays False when the layer cap
    ''' is exceeded.
    ''' </summary>
    Public Function ReadLayerDataSet() As Boolean
        Dim returnVal As Boolean = False
        Dim mystring As String

        Dim eachLayerData As New LayerTable
        If Eizumenid = 0 Then  '10/21

            'layerテーブルデータの初期化
            If layerTableData.Count = 0 Then
                Call addLayerTable(Eizumenid)
            Else
                deleteLayerTableDataFromZumenID(Eizumenid)
            End If

            '念のため一応入れとく　数も変えて
            If (DXFreadL.Length - 1 > MAXLAYER_COUNT) Then
                MsgBox(My.Resources.str1317)
                Exit Function
            End If
            For ii As Integer = 0 To DXFreadL.Length - 1
                eachLayerData.Initialize()
                eachLayerData.layerID = ii
                eachLayerData.layerColor = DXFreadL(ii).Color
                eachLayerData.layerName = DXFreadL(ii).Name
                layerTableData.Item(Eizumenid).Add(eachLayerData)
            Next
            ReadLayerDataSet = True
        Else
            mystring = DXFreadL.Length
            '読み込んだレイヤデータのデータセットIdを探す
            Dim retSetIndex As Boolean = SetReadLayerDataSetIndex()
            If retSetIndex = False Then
                MsgBox(My.Resources.str1317)
                Exit Function
            End If

            Dim WorkingLayerIndex As Short
            Dim readLayerID As Short
            ' With no drawing slot, every mapped layer is new, so the comparison index starts at
            ' -1 and ids start at 0. Otherwise a DataSetIndex at or below the last position
            ' matched an existing name, and only higher ones are appended. Example: 3 entries
            ' (last position 2); a layer matched at 1 is skipped; a new layer mapped to 3 is
            ' appended with layerID 3.
            If CheckLayerDataExists(Eizumenid) = NOLAYER_ZUMEN Then
                Call addLayerTable(Eizumenid)
                WorkingLayerIndex = -1
                readLayerID = 0
            Else
                WorkingLayerIndex = layerTableData.Item(Eizumenid).Count - 1
                readLayerID = layerTableData.Item(Eizumenid).Count
            End If
            ' Snapshots the table before it is changed and remembers the old native layer count.
            ' SetColorLayerCond starts from BeforeDXFReadLayerCount, so only the entries added
            ' here receive colour-based settings.
            Call CopyLayerListData(layerTableData.Item(Eizumenid), UndoLayerTableData)
            UndoLayerFlag = True
            BeforeDXFReadLayerCount = Etmemory(Eizumenid).LayerCnt
            'DataSetIndexの再設定
            For ii As Integer = 0 To DXFreadL.Length - 1
                If DXFreadL(ii).DataSetIndex = -1 Then
                    'データセットにごみと判断されている場合は、今はなにもしない
                    Continue For
                End If
                ' New layers were given ascending DataSetIndex values in DXFreadL order, so
                ' appending in this loop puts each one at exactly its DataSetIndex position.
                If WorkingLayerIndex < DXFreadL(ii).DataSetIndex Then
                    'レイヤテーブルに追加する
                    eachLayerData.Initialize()
                    eachLayerData.layerID = readLayerID
                    eachLayerData.layerColor = DXFreadL(ii).Color
                    eachLayerData.layerName = DXFreadL(ii).Name
                    layerTableData.Item(Eizumenid).Add(eachLayerData)
                    readLayerID = readLayerID + 1
                End If
            Next
            ' Only when the drawing had no layers before the read does the first entry become the
            ' working layer. The entry is read out, changed and stored back at position 0.
            If WorkingLayerIndex = -1 AndAlso layerTableData.Item(Eizumenid).Count > 0 Then
                eachLayerData = layerTableData.Item(Eizumenid).Item(0)
                eachLayerData.working = True
                layerTableData.Item(Eizumenid).Item(0) = eachLayerData
            End If

            Dim readElementLayer As Short
            ' Element 0 is skipped. Each element's uiLayerID is still a DXFreadL position here. It
            ' goes through DataSetIndex to a table position and then to that entry's layerID.
            ' Every layer used by an element was given a DataSetIndex of 0 or more, so the lookup
            ' stays in range.
            For ii As Integer = 1 To ReadEleData.Length - 1
                'Layerテーブルにデータが存在している
                readElementLayer = DXFreadL(ReadEleData(ii).uiLayerID).DataSetIndex
                readLayerID = layerTableData(Eizumenid).Item(readElementLayer).layerID
                ReadEleData(ii).uiLayerID = readLayerID  '読み込んだデータのLayerIDに変換して設定する
            Next
            ' Must run after the remap above, because it matches the already converted uiLayerID
            ' values.
            Dim retGourp As Boolean = SetReadGroupIDByLayer()

            ' The native layer count is set to the table size after the merge.
            Etmemory(Eizumenid).LayerCnt = layerTableData.Item(Eizumenid).Count

            ReadLayerDataSet = True
        End If
    End Function

    ''' <summary>
    ''' Assigns DataSetIndex for each read layer. -1 means no element uses it. An existing table
    ''' position means its name matched. A fresh position counts upward from the table size, or from
    ''' 0 when the drawing has no layers. It returns False, leaving later layers unassigned, once
    ''' the position would reach MAXLAYER_COUNT.
    ''' </summary>
    Public Function SetReadLayerDataSetIndex() As Boolean

        Dim returnVal As Boolean = False  '関数の戻り値
        Dim ii As Integer
        Dim dataSetID As Short  'ReadELEデータ内でスキャンするレイヤID
        Dim WorkingLayer As Boolean
        Dim layerMaxNumber As Short  'データ内のレイヤMaxの数値
        Dim retGetLayerID As Short
        ' Both a missing slot and an empty slot count as having no existing layers, so names are
        ' not matched and positions start at 0.
        If CheckLayerDataExists(Eizumenid) <> LAYER_EXIST Then
            WorkingLayer = True
        Else
            WorkingLayer = False
        End If
        'ReadLayerDatatを初期化する_DataSetIndex=-1
        For ii = 0 To DXFreadL.Length - 1
            DXFreadL(ii).DataSetIndex = -1
        Next

        'ReadElementのレイヤに存在するレイヤにdatasetindex=0(対象という印を付ける)
        For ii = 1 To ReadEleData.Length - 1
            dataSetID = ReadEleData(ii).uiLayerID
            DXFreadL(dataSetID).DataSetIndex = 0
        Next

        'データセットIDの決定
        If WorkingLayer = True Then
            layerMaxNumber = 0
        Else
            layerMaxNumber = layerTableData.Item(Eizumenid).Count  'レイヤテーブルの数
        End If
        'レイヤ画層不明の処理
        If INIFileData.DXF.DXFReadType = 1 Then
            Dim layeNumber As Short = layerMaxNumber + 1
            Dim nameLayerData As New List(Of LayerTable)
            Dim nameEntry As LayerTable
            If WorkingLayer = False Then
                ' Working on a copy keeps the placeholder name entries out of the real table.
                Call CopyLayerListData(layerTableData.Item(Eizumenid), nameLayerData)
            End If
            For ii = 0 To DXFreadL.Length - 1
                If DXFreadL(ii).DataSetIndex = 0 Then
                    If WorkingLayer = True Then
                        DXFreadL(ii).Name = GetStrResID(810) + layeNumber.ToString
                    Else
                        DXFreadL(ii).Name = getNewLayerName(nameLayerData)
                        nameEntry.Initialize()
                        nameEntry.layerName = DXFreadL(ii).Name
                        nameLayerData.Add(nameEntry)
                    End If
                    layeNumber = layeNumber + 1
                End If
            Next
        End If

        ' For an existing table, a name match reuses that entry's position. A miss, or any layer
        ' when there is no table, takes the next free position. Example: 3 entries and two
        ' unmatched layers, so they get 3 and 4, and layerMaxNumber ends at 5.
        For ii = 0 To DXFreadL.Length - 1
            If DXFreadL(ii).DataSetIndex = 0 Then
                'レイヤがデータセット対象です
                retGetLayerID = -1
                If WorkingLayer = False Then
                    'レイヤテーブルの中にあるかもしれない　layerName で検索する
                    retGetLayerID = GetLayerIndexFromLayerName(DXFreadL(ii).Name, layerTableData.Item(Eizumenid))
                    DXFreadL(ii).DataSetIndex = retGetLayerID
                End If

                If retGetLayerID = -1 Then
                    If layerMaxNumber >= MAXLAYER_COUNT Then
                        Exit Function
                    Else
                        DXFreadL(ii).DataSetIndex = layerMaxNumber
                        layerMaxNumber = layerMaxNumber + 1
                    End If
                End If
            End If
        Next

        SetReadLayerDataSetIndex = True

    End Function

    ''' <summary>
    ''' Renumbers element group ids by layer when the first element carries a group id. The list
    ''' starts with -1 at index 0, followed by the distinct DataSetIndex values in DXFreadL order,
    ''' and each element's group id becomes the index of its uiLayerID in that list. Example:
    ''' DataSetIndex values -1, 0, 2, 0 give the list -1, 0, 2, so a layer 2 element gets group 2.
    ''' Elements whose layer is not in the list keep their group id.
    ''' </summary>
    Public Function SetReadGroupIDByLayer() As Boolean
        Dim returnVal As Boolean   '関数の戻り値
        Dim ii As Integer
        Dim readGroupLayer As New List(Of Short)
        Dim retIndexOf As Short

        If ReadEleData(1).uiGroupID = 0 Then
            'グループがない場合は何もしない
            Exit Function
        End If
        readGroupLayer.Add(-1)
        For ii = 0 To DXFreadL.Length - 1
            If readGroupLayer.Contains(DXFreadL(ii).DataSetIndex) = False Then
                readGroupLayer.Add(DXFreadL(ii).DataSetIndex)
            End If
        Next

        For ii = 1 To ReadEleData.Length - 1
            retIndexOf = readGroupLayer.IndexOf(ReadEleData(ii).uiLayerID)
            If retIndexOf = -1 Then
                Continue For
            End If
            ReadEleData(ii).uiGroupID = retIndexOf
        Next

    End Function

    ''' <summary>
    ''' Returns -1 for Nothing or an empty list. Otherwise it returns the largest layerID, but the
    ''' running maximum starts at 0, so a list holding only negative ids yields 0.
    ''' </summary>
    Public Function getMaxLayerIDInLayerTableData(ByVal nowLayerTableData As List(Of LayerTable)) As Short
        Dim ii As Integer
        Dim layerMaxNumber As Short = 0  'データ内のレイヤMaxの数値
        getMaxLayerIDInLayerTableData = -1
        If nowLayerTableData Is Nothing OrElse nowLayerTableData.Count = 0 Then
            '空の時は何もしない
        Else
            For ii = 0 To nowLayerTableData.Count - 1
                If layerMaxNumber < nowLayerTableData.Item(ii).layerID Then
                    layerMaxNumber = nowLayerTableData.Item(ii).layerID
                End If
            Next
            getMaxLayerIDInLayerTableData = layerMaxNumber
        End If
    End Function

    ''' <summary>
    ''' First entry whose name equals LayerName exactly (ordinal, case-sensitive). LayerName itself
    ''' must not be Nothing, because Equals is called on it.
    ''' </summary>
    Public Function GetLayerIndexFromLayerName(ByVal LayerName As String, ByVal nowLayerTableData As List(Of LayerTable)) As Short
        ''本関数はLayerMemoryData上の配列番号であり、レイヤID ではないことに注意！
        GetLayerIndexFromLayerName = -1
        If nowLayerTableData Is Nothing OrElse nowLayerTableData.Count = 0 Then
            GetLayerIndexFromLayerName = -1
        Else
            For ii = 0 To nowLayerTableData.Count - 1
                If LayerName.Equals(nowLayerTableData.Item(ii).layerName) Then
                    GetLayerIndexFromLayerName = ii
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Returns the position of the first entry whose layerID matches, or -1. Callers use the
    ''' position to index the same list.
    ''' </summary>
    Public Function GetLayerIndexFromLayerID(ByVal LayerID As Short, ByVal nowLayerTableData As List(Of LayerTable)) As Short
        ''本関数はテーブル上の配列番号であり、レイヤID ではないことに注意！
        GetLayerIndexFromLayerID = -1
        If nowLayerTableData Is Nothing OrElse nowLayerTableData.Count = 0 Then
            '空の時は何もしない

        Else
            For ii = 0 To nowLayerTableData.Count - 1
                If (nowLayerTableData.Item(ii).layerID = LayerID) Then
                    GetLayerIndexFromLayerID = ii
                    Exit For
                End If
            Next
        End If
    End Function


    ''' <summary>
    ''' Walks the native layer chain from Etmemory(ZumenID).Sol through lpNext, visiting at most
    ''' LayerCnt + 1 records and stopping at a zero pointer. LayerPtr is written only on a match, so
    ''' callers must start it at IntPtr.Zero to detect a miss. The table must exist for the drawing
    ''' even though the search only reads native memory.
    ''' </summary>
    Public Function GetLayerPtrFromLayerID(ByVal LayerID As Short, ByVal ZumenID As Short, ByRef LayerPtr As IntPtr) As Boolean
        GetLayerPtrFromLayerID = False
        Dim prev_mimWrapper As M_Layer

        If CheckLayerDataExists(ZumenID) <> LAYER_EXIST Then
            Exit Function
        End If
        Dim nextLayer As IntPtr
        nextLayer = Etmemory(ZumenID).Sol
        For ii = 0 To Etmemory(ZumenID).LayerCnt
            If nextLayer.Equals(IntPtr.Zero) Then
                Exit For
            End If
            GetLayerWrapper(prev_mimWrapper, nextLayer)
            If prev_mimWrapper.layerID = LayerID Then
                LayerPtr = nextLayer
                GetLayerPtrFromLayerID = True
                Exit For
            End If
            nextLayer = prev_mimWrapper.lpNext
        Next
    End Function

    ''' <summary>
    ''' Returns NOLAYER_ZUMEN when ZumenID is past the end of layerTableData, NOLAYER_COUNT0 when
    ''' the slot is empty, and LAYER_EXIST otherwise.
    ''' </summary>
    Public Function CheckLayerDataExists(ByVal ZumenID As Short) As Short
        CheckLayerDataExists = LAYER_EXIST
        If layerTableData.Count - 1 < ZumenID Then
            CheckLayerDataExists = NOLAYER_ZUMEN
            Exit Function
        End If

        If layerTableData.Item(ZumenID).Count <= 0 Then
            CheckLayerDataExists = NOLAYER_COUNT0
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Returns False when the table is missing, or when any entry in layerTableData.Item(Eizumenid)
    ''' has no condition, is marked for output, and its native layer still holds mim data. It
    ''' returns True otherwise.
    ''' </summary>
    Public Function CheckAllLayerConditionSet(ByVal zumenID As Short) As Boolean
        CheckAllLayerConditionSet = False
        Dim ii As Integer
        Dim retMimPtr As IntPtr = IntPtr.Zero
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            Exit Function
        End If
        For ii = 0 To layerTableData.Item(Eizumenid).Count - 1
            If layerTableData.Item(Eizumenid)(ii).conditionID = NO_CONDITION_ID Then
                If layerTableData.Item(Eizumenid)(ii).output = True Then
                    If checkLayerMimDataExistsForLayerID(layerTableData.Item(Eizumenid)(ii).layerID, zumenID) = True Then
                        Exit Function
                    Else
                    End If
                End If
            End If
        Next
        CheckAllLayerConditionSet = True
    End Function

    Public Function CheckAllLayerVCutSet(ByVal zumenID As Short) As Boolean
        '第２引数の図面のすべてのレイヤがバーチカルカットが設定されているか確認
        '一個でもバーチカルカットできれば　Ｔｒｕｅ
        CheckAllLayerVCutSet = False
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            Exit Function
        End If
        ' Each step opens the database through IsVCutConditionFromLayerID. The loop stops at the
        ' first True, and an empty result leaves False.
        For ii As Integer = 0 To layerTableData(zumenID).Count - 1
            'レイヤテーブル情報を取得する
            If IsVCutConditionFromLayerID(layerTableData(zumenID), layerTableData(zumenID).Item(ii).layerID) = True Then
                CheckAllLayerVCutSet = True
                Exit For
            Else
                CheckAllLayerVCutSet = False
            End If
        Next
    End Function

    ''' <summary>
    ''' Clears the target and then appends each source entry in order. The target must be a
    ''' different list from the source, because clearing a shared list would empty the source before
    ''' the copy.
    ''' </summary>
    Public Function CopyLayerListData(ByVal sourceLayerData As List(Of LayerTable), ByRef copyLayerData As List(Of LayerTable)) As Boolean
        CopyLayerListData = False
        copyLayerData.Clear()
        Dim workLayerTable As LayerTable
        For ii = 0 To sourceLayerData.Count - 1
            workLayerTable.Initialize()
            workLayerTable = sourceLayerData.Item(ii)
            copyLayerData.Add(workLayerTable)
        Next

        CopyLayerListData = True
    End Function

    ''' <summary>
    ''' Position of the first entry flagged working, or -1. If several are flagged, only the first
    ''' counts.
    ''' </summary>
    Public Function getWorkingLayerIndex(ByVal nowLayerTableData As List(Of LayerTable)) As Short
        Dim ii As Integer
        getWorkingLayerIndex = -1
        Dim eachLayerData As LayerTable
        For ii = 0 To nowLayerTableData.Count - 1
            eachLayerData = nowLayerTableData.Item(ii)
            If eachLayerData.working = True Then
                getWorkingLayerIndex = ii
                Exit For
            End If
        Next

    End Function
    ''' <summary>
    ''' Same scan as getWorkingLayerIndex, but it returns that entry's layerID instead of its
    ''' position.
    ''' </summary>
    Public Function getWorkingLayerID(ByVal nowLayerTableData As List(Of LayerTable)) As Short
        Dim ii As Integer
        getWorkingLayerID = -1
        Dim eachLayerData As LayerTable
        For ii = 0 To nowLayerTableData.Count - 1
            eachLayerData = nowLayerTableData.Item(ii)
            If eachLayerData.working = True Then
                getWorkingLayerID = eachLayerData.layerID
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Removes only the first entry with the id. It returns True whether or not any entry matched.
    ''' </summary>
    Public Function deleteLayerTableDataFromLayerID(ByVal deleteLayerID As Short, ByVal nowLayerTableData As List(Of LayerTable)) As Boolean
        Dim ii As Integer

        deleteLayerTableDataFromLayerID = False
        For ii = 0 To nowLayerTableData.Count - 1
            If nowLayerTableData.Item(ii).layerID = deleteLayerID Then
                nowLayerTableData.RemoveAt(ii)
                Exit For
            End If
        Next


        deleteLayerTableDataFromLayerID = True
    End Function


    ''' <summary>
    ''' Deletes a layer's native data and unlinks its record. If the layer holds data, it walks
    ''' every group from Sog. Ungrouped mims on this layer are deleted one by one. For a group, the
    ''' mim walk stops after the first mim, and the whole group is deleted when that mim is on this
    ''' layer. The layer record is then unlinked, the head and tail are fixed, and the record is
    ''' overwritten with an initialized one.
    ''' </summary>
    Public Function deleteLayerMemoryFromLayerID(ByVal deleteLayerID As Short, ByVal ZumenID As Short) As Boolean
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As IntPtr
        Dim nowLayer As IntPtr
        Dim prev_layer As IntPtr
        Dim after_layer As IntPtr
        Dim prev_mimWrapper As New M_Layer
        Dim prev_layerWarpper As New M_Layer
        Dim after_layerWarpper As New M_Layer
        Dim mim_data_temp As New M_MinData
        Dim gid_data_temp As New M_GroupData
        Dim nowMinPtr As IntPtr
        Dim nowGidPtr As IntPtr
        Dim nowMimAfterPtr As IntPtr  '該当図枚、該当レイヤでもっとも小さいIDのIDMIMのaterのデータ
        deleteLayerMemoryFromLayerID = False

        ' nowLayer starts as IntPtr.Zero and stays so on a miss, which is how a missing layer is
        ' detected here.
        Call GetLayerPtrFromLayerID(deleteLayerID, ZumenID, nowLayer)
        If nowLayer.Equals(IntPtr.Zero) Then
            Exit Function
        End If
        GetLayerWrapper(prev_mimWrapper, nowLayer)
        If prev_mimWrapper.dataCount <> 0 Then
            nowGidPtr = Etmemory(ZumenID).Sog
            For ii = 0 To Etmemory(ZumenID).Gid
                If nowGidPtr.Equals(IntPtr.Zero) Then
                    Exit For
                End If
                GetGroup2(gid_data_temp, nowGidPtr)
                nowMinPtr = gid_data_temp.Lpstart
                ' The next group is read before any deletion, so the group walk continues even
                ' when this group is removed.
                nowMimAfterPtr = gid_data_temp.Lpafter
                For jj = 1 To gid_data_temp.uiCount
                    If nowMinPtr.Equals(IntPtr.Zero) Then
                        Exit For
                    End If
                    GetMim2(mim_data_temp, nowMinPtr)
                    ' The successor is taken before DeleteMimData runs. A zero successor for
                    ' grouped mims ends the inner walk after DeleteGroupData.
                    If mim_data_temp.uiGroupID = 0 Then
                        kk = mim_data_temp.Lpafter
                    Else
                        kk = IntPtr.Zero
                    End If
                    If mim_data_temp.uiLayerID = deleteLayerID Then
                        If mim_data_temp.uiGroupID = 0 Then
                            Call DeleteMimData(nowMinPtr, ZumenID)
                        Else
                            Call DeleteGroupData(nowGidPtr, ZumenID)
                        End If
                    End If
                    nowMinPtr = kk
                Next
                nowGidPtr = nowMimAfterPtr
            Next
        End If

        prev_layer = prev_mimWrapper.lpPrev
        after_layer = prev_mimWrapper.lpNext
        'At this point, to update link of the prev data
        If prev_layer.Equals(IntPtr.Zero) = False Then
            Call GetLayerWrapper(prev_layerWarpper, prev_layer)
            prev_layerWarpper.lpNext = after_layer
            Call SetLayerWrapper(prev_layer, prev_layerWarpper)
        End If

        'At this point, to update link of the after data
        If after_layer.Equals(IntPtr.Zero) = False Then
            Call GetLayerWrapper(after_layerWarpper, after_layer)
            after_layerWarpper.lpPrev = prev_layer
            Call SetLayerWrapper(after_layer, after_layerWarpper)
        End If

        ' Sol is treated as the chain head and Bol as the tail, so removing either end moves it to
        ' the neighbour.
        If Etmemory(ZumenID).Sol.Equals(nowLayer) = True Then
            Etmemory(ZumenID).Sol = after_layer  'Head
        End If
        If Etmemory(ZumenID).Bol.Equals(nowLayer) = True Then
            Etmemory(ZumenID).Bol = prev_layer  'TAIL
        End If
        Etmemory(ZumenID).LayerCnt = Etmemory(ZumenID).LayerCnt - 1
        ' The freed record is blanked in place. Its storage is not reused by
        ' createLayerFromLayerID, which always takes fresh space at Noa.
        prev_mimWrapper.Initialize()
        Call SetLayerWrapper(nowLayer, prev_mimWrapper)


        deleteLayerMemoryFromLayerID = True
    End Function

    ''' <summary>
    ''' Appends a new native layer record with the given id at the chain tail. Negative ids and ids
    ''' already present are refused with False. The duplicate check goes through
    ''' GetLayerPtrFromLayerID, which needs the drawing's table to be non-empty, so callers add the
    ''' table entry before calling this.
    ''' </summary>
    Public Function createLayerFromLayerID(ByVal createLayerID As Short, ByVal zumenID As Short) As Boolean

        Dim UnusedLayer As IntPtr
        Dim NowBolPtr As IntPtr
        Dim after_layer As IntPtr
        Dim prev_layer As IntPtr
        Dim after_layerWrapper As New M_Layer
        Dim prev_layerWrapper As New M_Layer

        createLayerFromLayerID = False
        If createLayerID < 0 Then
            Exit Function
        End If
        '該当レイヤIDがすでに存在する場合は何もしないで終了
        If GetLayerPtrFromLayerID(createLayerID, zumenID, UnusedLayer) Then
            Exit Function
        End If

        ' Takes the record at Noa and advances Noa by one M_Layer size, so each created layer
        ' consumes new space.
        UnusedLayer = Etmemory(zumenID).Noa
        Etmemory(zumenID).Noa = Etmemory(zumenID).Noa.Increment(Marshal.SizeOf(GetType(M_Layer)))
        NowBolPtr = Etmemory(zumenID).Bol

        prev_layerWrapper.Initialize()
        prev_layerWrapper.layerID = createLayerID
        ' The new record points back at the old tail. The old tail then points forward to it, or,
        ' if the chain was empty, the new record also becomes the head.
        prev_layerWrapper.lpPrev = NowBolPtr
        Call SetLayerWrapper(UnusedLayer, prev_layerWrapper)
        If NowBolPtr.Equals(IntPtr.Zero) = False Then
            Call GetLayerWrapper(after_layerWrapper, NowBolPtr)
            after_layerWrapper.lpNext = UnusedLayer
            Call SetLayerWrapper(NowBolPtr, after_layerWrapper)
        Else
            Etmemory(zumenID).Sol = UnusedLayer
        End If
        Etmemory(zumenID).Bol = UnusedLayer
        Etmemory(zumenID).LayerCnt = Etmemory(zumenID).LayerCnt + 1
        createLayerFromLayerID = True
    End Function


    ''' <summary>
    ''' Moves the selected groups' mims and then the selected mims onto layer moveLayerID. The
    ''' target must be 0 or more and must exist. The append point starts at the target's last mim
    ''' (zero when it is empty) and is passed ByRef through each move, so the moved mims keep their
    ''' selection order at the end of the target chain. Both arrays are read from index 1. A failed
    ''' move returns False with the earlier moves already applied.
    ''' </summary>
    Public Function moveLayerSelectedData(ByVal moveLayerID As Short, ByVal zumenID As Short, ByVal selectedMimData() As IntPtr, ByVal selecteGroupData() As IntPtr) As Boolean
        moveLayerSelectedData = False
        Dim ii As Integer   '選択されたグループ数のカウント
        Dim jj As Integer   '選択されたミンカウント
        Dim BeforeMimPtr_moji As Integer = 0
        Dim nowGrpData As IntPtr
        Dim nowMimData As IntPtr
        Dim noLayerMimData As Boolean = False
        Dim moveLayerPtr As IntPtr
        Dim LayerWrapper_work As M_Layer
        Dim MimWrapper_work As M_MinData
        Dim nowGrpWrapper As M_GroupData
        Dim nowMimListPrevData As IntPtr
        ''選択されたグループデータを移動する
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            Exit Function
        End If
        If moveLayerID >= 0 Then
            If GetLayerPtrFromLayerID(moveLayerID, zumenID, moveLayerPtr) = True Then
                Call GetLayerWrapper(LayerWrapper_work, moveLayerPtr)
                If (LayerWrapper_work.dataCount) < 1 Then
                    '移動先レイヤデータがない場合
                    noLayerMimData = True
                End If
                If noLayerMimData = False Then
                    getLastMimPtrFromLayerPtr(moveLayerPtr, zumenID, nowMimListPrevData)
                Else
                    nowMimListPrevData = IntPtr.Zero
                End If
            Else
                Exit Function
            End If
        Else
            'レイヤを削除する場合
            Exit Function
        End If


        For ii = 1 To UBound(selecteGroupData)
            '移動データがグループの時
            nowGrpData = selecteGroupData(ii)
            If nowGrpData.Equals(IntPtr.Zero) = False Then
                Call GetGroup2(nowGrpWrapper, nowGrpData)
                nowMimData = nowGrpWrapper.Lpstart
                ' Group members are followed through Lpafter, which moveLayerMimData does not
                ' change, so the walk stays valid while each member is relinked on its lpLayer
                ' links.
                For jj = 0 To nowGrpWrapper.uiCount - 1
                    If nowMimData.Equals(IntPtr.Zero) Then  'つねにさくじょされたゴミデータはスキップ　
                        Exit For
                    End If
                    If moveLayerMimData(nowMimData, moveLayerID, zumenID, nowMimListPrevData) = False Then
                        Exit Function
                    End If
                    Call GetMim2(MimWrapper_work, nowMimData)
                    nowMimData = MimWrapper_work.Lpafter
                Next
            End If
        Next

        For ii = 1 To UBound(selectedMimData)
            nowMimData = selectedMimData(ii)
            If moveLayerMimData(nowMimData, moveLayerID, zumenID, nowMimListPrevData) = False Then
                Exit Function
            End If
        Next

        moveLayerSelectedData = True
    End Function


    ''' <summary>
    ''' Moves one mim from its current layer chain to the end of the target layer. It unlinks the
    ''' mim, fixes the source layer's lpStart and dataCount, links it after LayerPrevMimPtr, stamps
    ''' the new layer id on the mim and its elements, and updates the target layer. On return
    ''' LayerPrevMimPtr is the moved mim, so the next call appends after it. A moveLayerID of -1
    ''' only detaches the mim.
    ''' </summary>
    Public Function moveLayerMimData(ByVal moveMimPtr As IntPtr, ByVal moveLayerID As Short, ByVal zumenID As Short, ByRef LayerPrevMimPtr As IntPtr) As Boolean


        Dim nowLayerPtr As IntPtr   '現在のレイヤ
        Dim LayerWrapper_work As M_Layer
        Dim MimWrapper_work As M_MinData
        Dim MimWrapper_work_prev As M_MinData
        Dim MimWrapper_work_after As M_MinData
        Dim ElementWrapper_work As DataElement

        Dim nowMinListAfterPtr As IntPtr
        Dim nowMinListPrevPtr As IntPtr
        Dim nowMinPtr As IntPtr

        moveLayerMimData = False
        dataMaxCountOverErr = False

        If moveMimPtr.Equals(IntPtr.Zero) Then 'ミムのぽいんたがヌルな時は何もしない
            Exit Function
        End If

        nowMinPtr = moveMimPtr
        Call GetMim2(MimWrapper_work, nowMinPtr)

        ' A mim already on the target layer counts as moved and changes nothing, and
        ' LayerPrevMimPtr is left as it was.
        If MimWrapper_work.uiLayerID = moveLayerID Then
            moveLayerMimData = True
            Exit Function
        End If

        '移動データのミムリンクをはずす
        nowMinListPrevPtr = MimWrapper_work.lpLayerPrev
        nowMinListAfterPtr = MimWrapper_work.lpLayerNext

        If nowMinListPrevPtr.Equals(IntPtr.Zero) = False Then
            Call GetMim2(MimWrapper_work_prev, nowMinListPrevPtr)
            MimWrapper_work_prev.lpLayerNext = nowMinListAfterPtr
            Call SetMimWrapper(nowMinListPrevPtr, MimWrapper_work_prev)
        End If

        If nowMinListAfterPtr.Equals(IntPtr.Zero) = False Then
            Call GetMim2(MimWrapper_work_after, nowMinListAfterPtr)
            MimWrapper_work_after.lpLayerPrev = nowMinListPrevPtr
            Call SetMimWrapper(nowMinListAfterPtr, MimWrapper_work_after)
        End If

        ' The source layer is found from the mim's current uiLayerID. If it was the head of that
        ' layer's chain, its successor becomes the new head.
        GetLayerPtrFromLayerID(MimWrapper_work.uiLayerID, zumenID, nowLayerPtr)
        Call GetLayerWrapper(LayerWrapper_work, nowLayerPtr)
        If LayerWrapper_work.lpStart.Equals(nowMinPtr) = True Then
            LayerWrapper_work.lpStart = nowMinListAfterPtr
        End If
        LayerWrapper_work.dataCount = LayerWrapper_work.dataCount - 1
        Call SetLayerWrapper(nowLayerPtr, LayerWrapper_work)


        ''２．移動先の工程にデータを移動する
        '移動先の工程の最後のマネをみつける、岩而呼びだされた元の関数に返す(PrevMimPtr)　＝　nowGroupPtr/moveMimPtr

        If LayerPrevMimPtr.Equals(IntPtr.Zero) = False Then
            Call GetMim2(MimWrapper_work_prev, LayerPrevMimPtr)
            MimWrapper_work_prev.lpLayerNext = moveMimPtr
            Call SetMimWrapper(LayerPrevMimPtr, MimWrapper_work_prev)
        End If

        Dim nowElementPtr As IntPtr

        ''移動するデータのレイヤIDを変更する
        nowElementPtr = MimWrapper_work.Lpstart
        ' Each element is visited along Lpafter, up to uiCount of them, so element layer ids match
        ' the mim's new layer.
        For ii As Integer = 0 To MimWrapper_work.uiCount - 1
            If nowElementPtr.Equals(IntPtr.Zero) Then  'つねにさくじょされたゴミデータはスキップ　
                Exit For
            End If
            Call GetEle2(ElementWrapper_work, nowElementPtr)
            ElementWrapper_work.uiLayerID = moveLayerID
            Call SetElementWrapper(nowElementPtr, ElementWrapper_work)
            nowElementPtr = ElementWrapper_work.Lpafter
        Next

        MimWrapper_work.lpLayerPrev = LayerPrevMimPtr  '移動先のレイヤをすでに捜しているので、ここで設定可能
        ' The moved mim is the new tail, so it has no next mim. The next moved mim fills this link
        ' through LayerPrevMimPtr.
        MimWrapper_work.lpLayerNext = IntPtr.Zero  'ここはデータが住んで見ないとNext がわからない
        MimWrapper_work.uiLayerID = moveLayerID
        '上記はすべての移動ミムデータ同一
        Call SetMimWrapper(moveMimPtr, MimWrapper_work)

        If moveLayerID <> -1 Then
            Dim newLayerPtr As IntPtr
            GetLayerPtrFromLayerID(moveLayerID, zumenID, newLayerPtr) ''移動先のレイヤポインターをゲットする
            If newLayerPtr.Equals(IntPtr.Zero) = False Then

                Dim moveLayerWrapper_work As M_Layer
                Call GetLayerWrapper(moveLayerWrapper_work, newLayerPtr)
                If moveLayerWrapper_work.lpStart.Equals(IntPtr.Zero) Then
                    moveLayerWrapper_work.lpStart = moveMimPtr
                End If
                moveLayerWrapper_work.dataCount = moveLayerWrapper_work.dataCount + 1
                ' When the incremented count would exceed 30000, dataMaxCountOverErr is set and
                ' the function returns False without storing the layer record.
                If moveLayerWrapper_work.dataCount > 30000 Then
                    dataMaxCountOverErr = True
                    Exit Function
                End If
                Call SetLayerWrapper(newLayerPtr, moveLayerWrapper_work)
            End If
        End If
        LayerPrevMimPtr = moveMimPtr    '移動したミムデータポインタをはいしするため

        moveLayerMimData = True
    End Function


    ''' <summary>
    ''' Returns False both for a hidden layer and for an id that is not in the list.
    ''' </summary>
    Public Function checkLayerShow(ByVal LayerID As Short, ByVal nowLayerTableData As List(Of LayerTable)) As Boolean
        checkLayerShow = False
        Dim layerIndex As Short = GetLayerIndexFromLayerID(LayerID, nowLayerTableData)
        If layerIndex = -1 Then
            Exit Function
        End If
        If nowLayerTableData.Item(layerIndex).show = True Then
            checkLayerShow = True
        Else
            checkLayerShow = False
        End If
    End Function

    ''' <summary>
    ''' Returns -1 when the id is not in the list. Otherwise it returns the stored colour value.
    ''' </summary>
    Public Function getLayerColor(ByVal LayerID As Short, ByVal nowLayerTableData As List(Of LayerTable)) As Integer
        getLayerColor = -1
        Dim layerIndex As Short = GetLayerIndexFromLayerID(LayerID, nowLayerTableData)
        If layerIndex = -1 Then
            Exit Function
        End If
        getLayerColor = nowLayerTableData.Item(layerIndex).layerColor
    End Function

    ''' <summary>
    ''' Empties the drawing's list but keeps its slot, so CheckLayerDataExists then reports
    ''' NOLAYER_COUNT0 rather than NOLAYER_ZUMEN.
    ''' </summary>
    Public Function deleteLayerTableDataFromZumenID(ByVal zumenID As Short) As Boolean
        deleteLayerTableDataFromZumenID = False
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            Exit Function
        End If

        layerTableData(zumenID).Clear()
        deleteLayerTableDataFromZumenID = True
    End Function

    ''' <summary>
    ''' layerID of the first entry with the tombo condition, or -1 if there is none.
    ''' </summary>
    Public Function getTomboLayerIDFromLayerData(ByVal nowLayerTableData As List(Of LayerTable)) As Short
        Dim ii As Integer
        getTomboLayerIDFromLayerData = -1
        For ii = 0 To nowLayerTableData.Count - 1
            If nowLayerTableData.Item(ii).conditionID = TOMBO_CONDITION_ID Then
                getTomboLayerIDFromLayerData = nowLayerTableData.Item(ii).layerID
                Exit For
            End If
        Next
    End Function


    ''' <summary>
    ''' Same search as getTomboLayerIDFromLayerData, run on the drawing's table after the existence
    ''' check.
    ''' </summary>
    Public Function getTomboLayerIDFromZumenID(ByVal zumenID As Short) As Short
        Dim ii As Integer
        getTomboLayerIDFromZumenID = -1
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            Exit Function
        End If

        For ii = 0 To layerTableData.Item(zumenID).Count - 1
            If layerTableData.Item(zumenID).Item(ii).conditionID = TOMBO_CONDITION_ID Then
                getTomboLayerIDFromZumenID = layerTableData.Item(zumenID).Item(ii).layerID
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Resolves layer to condition, then looks up tool rows. FindJoken gives the first grid row of
    ''' the condition. The scan continues while CONDNO still matches, so a condition's rows must be
    ''' adjacent. It returns True as soon as any row's TOOLNO passes IsVCutToolResID. A missing
    ''' layer, an unset condition or an unknown condition gives False.
    ''' </summary>
    Public Function IsVCutConditionFromLayerID(ByVal nowLayerTableData As List(Of LayerTable), ByVal layerID As Short) As Boolean
        Dim retCondIndex As Short
        Dim dataLayer As Short
        Dim LayerDataIndex As Short
        Dim dataCondition As Short
        Dim BinaryIndex As Short
        IsVCutConditionFromLayerID = False

        LayerDataIndex = GetLayerIndexFromLayerID(layerID, nowLayerTableData)
        If LayerDataIndex = -1 Then
            Exit Function
        End If
        dataCondition = nowLayerTableData.Item(LayerDataIndex).conditionID
        If dataCondition = NO_CONDITION_ID Then
            '未設定工程の時は何もしないで終了するか、そのことをメッセージに出して終了
            Exit Function
        End If
        dbOpen()
        retCondIndex = FindJoken(dataCondition)
        If retCondIndex = -1 Then
            Exit Function '多分ないと思う
        End If
        For ii As Integer = retCondIndex To CondSet.grdJoken.Rows.Count - 1
            If CShort(CondSet.grdJoken(CondSet.grdJoken_CONDNO_Column.Index, ii).Value) = dataCondition Then
                dataLayer = CondSet.grdJoken(CondSet.grdJoken_TOOLNO_Column.Index, ii).Value
                If (IsVCutToolResID(dataLayer) = True) Then
                    Return True
                End If
            Else
                Exit For

            End If
        Next

    End Function


    ''' <summary>
    ''' Same lookup as IsVCutConditionFromLayerID, with IsMillingToolResID as the tool test.
    ''' </summary>
    Public Function IsMillingConditionFromLayerID(ByVal nowLayerTableData As List(Of LayerTable), ByVal layerID As Short) As Boolean
        Dim retCondIndex As Short
        Dim dataLayer As Short
        Dim LayerDataIndex As Short
        Dim dataCondition As Short
        Dim BinaryIndex As Short
        IsMillingConditionFromLayerID = False

        LayerDataIndex = GetLayerIndexFromLayerID(layerID, nowLayerTableData)
        If LayerDataIndex = -1 Then
            'テーブルに存在しない場合　false
            Exit Function
        End If
        dataCondition = nowLayerTableData.Item(LayerDataIndex).conditionID
        If dataCondition = NO_CONDITION_ID Then
            '未設定工程の時は何もしないで終了するか、そのことをメッセージに出して終了
            Exit Function
        End If
        dbOpen()
        retCondIndex = FindJoken(dataCondition)
        If retCondIndex = -1 Then
            Exit Function '多分ないと思う
        End If
        For ii As Integer = retCondIndex To CondSet.grdJoken.Rows.Count - 1
            If CShort(CondSet.grdJoken(CondSet.grdJoken_CONDNO_Column.Index, ii).Value) = dataCondition Then
                dataLayer = CondSet.grdJoken(CondSet.grdJoken_TOOLNO_Column.Index, ii).Value
                If (IsMillingToolResID(dataLayer) = True) Then
                    Return True
                End If
            Else
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Renumbers layers so each id equals its table position. Native layer records, the mims on
    ''' each layer's chain and their elements get the position of the old id in the table's id list.
    ''' Example: table ids 0, 2, 5, so a record with id 5 and its mims and elements become 2, and
    ''' the table becomes 0, 1, 2. A record whose id is not in the table gets -1 from IndexOf.
    ''' </summary>
    Public Function LayerDataIDReet(ByVal zumenID As Short) As Boolean
        '不要なID (データのない図面をもとにレイヤデータを採番し直す)
        '移送先のレイヤのミムマネのMimデータのLayerIDを採番しなおしていく
        '最後にレイヤポインター、レイヤーテーブルのデータに設定する
        Dim ii, jj, kk As Integer
        Dim layerSetIndex As Short
        Dim layerReetValue As List(Of Short)
        Dim nowLayerID As Short
        Dim nowLayer As IntPtr
        Dim nowLayerWrapper As M_Layer
        Dim nowMim As IntPtr
        Dim nowMimID As IntPtr
        Dim nowElement As IntPtr
        Dim nowMimWrapper As M_MinData
        Dim nowElementWrapper As DataElement
        Dim nextLayerData As LayerTable

        LayerDataIDReet = False
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            '移動先レイヤが存在しない場合
            Exit Function
        End If
        ' Old ids are captured in table order before anything is rewritten, because the table ids
        ' are overwritten only after the native pass.
        layerReetValue = New List(Of Short)
        layerReetValue.Clear()
        For layerSetIndex = 0 To layerTableData.Item(zumenID).Count - 1
            layerReetValue.Add(layerTableData(zumenID).Item(layerSetIndex).layerID)
        Next
        nowLayer = Etmemory(zumenID).Sol
        For ii = 0 To Etmemory(zumenID).LayerCnt - 1
            If nowLayer.Equals(IntPtr.Zero) Then  '最後のミムデータ
                Exit For
            End If
            GetLayerWrapper(nowLayerWrapper, nowLayer)
            nowLayerID = layerReetValue.IndexOf(nowLayerWrapper.layerID)

            '2. 始まりのミムポインタの取得と終わりのミムポインタの取得と
            nowMim = nowLayerWrapper.lpStart
            For jj = 0 To nowLayerWrapper.dataCount - 1
                If nowMim.Equals(IntPtr.Zero) Then  '最後のミムデータ
                    Exit For
                End If
                GetMim2(nowMimWrapper, nowMim)
                nowElement = nowMimWrapper.Lpstart
                '3. ミムに属する要素を変更する
                For kk = 0 To nowMimWrapper.uiCount - 1
                    If nowElement.Equals(IntPtr.Zero) Then  '最後の要素
                        Exit For
                    End If
                    GetEle2(nowElementWrapper, nowElement)
                    nowElementWrapper.uiLayerID = nowLayerID
                    SetElementWrapper(nowElement, nowElementWrapper)
                    nowElement = nowElementWrapper.Lpafter
                Next
                nowMimWrapper.uiLayerID = nowLayerID
                Call SetMimWrapper(nowMim, nowMimWrapper)
                nowMim = nowMimWrapper.lpLayerNext
            Next

            nowLayerWrapper.layerID = nowLayerID
            SetLayerWrapper(nowLayer, nowLayerWrapper)
            nowLayer = nowLayerWrapper.lpNext
        Next
        'layerTable の設定し直し
        For layerSetIndex = 0 To layerTableData.Item(zumenID).Count - 1
            nextLayerData = layerTableData.Item(zumenID).Item(layerSetIndex)
            nextLayerData.layerID = layerSetIndex
            layerTableData.Item(zumenID).Item(layerSetIndex) = nextLayerData
        Next

        LayerDataIDReet = True
    End Function


    ''' <summary>
    ''' For each table entry that has no native layer record, a record with the same id is created.
    ''' The native count is then set to the table size.
    ''' </summary>
    Public Function LayerDataSetAfterGarbage(ByVal zumenID As Short) As Boolean
        LayerDataSetAfterGarbage = False
        Dim dataIndex As Integer
        Dim layerID As Short
        Dim nowLayer As IntPtr
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            '移動先レイヤが存在しない場合
            Exit Function
        End If
        'garbage を処理して名前変更をしたとき、layerテーブルデータに存在するデータでかつ
        '存在しないlayerポインターの場合、新規にレイヤを作成する
        For dataIndex = 0 To layerTableData.Item(zumenID).Count - 1
            layerID = layerTableData.Item(zumenID).Item(dataIndex).layerID
            If GetLayerPtrFromLayerID(layerID, zumenID, nowLayer) = False Then
                If createLayerFromLayerID(layerID, zumenID) = False Then

                End If
            End If
        Next
        Etmemory(Eizumenid).LayerCnt = layerTableData.Item(zumenID).Count
        LayerDataSetAfterGarbage = True

    End Function

    ''' <summary>
    ''' Tries resource str0820 followed by 1, 2, ... up to Count + 1 and returns the first name not
    ''' in the list. A list of Count entries can hold at most Count of these names, so a free one is
    ''' always found. Example: existing suffixes 1 and 3, so 2 is returned.
    ''' </summary>
    Public Function getNewLayerName(ByVal nowLayerTableData As List(Of LayerTable)) As String
        getNewLayerName = ""
        Dim ii As Integer
        Dim layerNumber As Integer
        Dim layerName As String = ""
        For layerNumber = 1 To nowLayerTableData.Count + 1
            layerName = My.Resources.str0820 + layerNumber.ToString
            If GetLayerIndexFromLayerName(layerName, nowLayerTableData) = -1 Then
                Exit For
            End If
        Next
        getNewLayerName = layerName
    End Function

    ''' <summary>
    ''' Returns True at once when the drawing already has layers. Otherwise it makes the slot and
    ''' adds a working entry whose layerID is whatever Initialize leaves. The table entry is added
    ''' before the native record is created, because the create call's duplicate check needs a
    ''' non-empty table.
    ''' </summary>
    Public Function CreateFirstLayer(ByVal zumenID As Short) As Boolean
        CreateFirstLayer = False
        Dim FirstLayerData As LayerTable
        If CheckLayerDataExists(zumenID) = LAYER_EXIST Then
            CreateFirstLayer = True
            Exit Function
        End If
        Call addLayerTable(zumenID)
        FirstLayerData.Initialize()
        FirstLayerData.layerName = getNewLayerName(layerTableData.Item(zumenID))
        FirstLayerData.working = True
        layerTableData.Item(zumenID).Add(FirstLayerData)
        createLayerFromLayerID(FirstLayerData.layerID, zumenID)
        CreateFirstLayer = True
    End Function


    ''' <summary>
    ''' Removes the table entry first and the native record second. It returns True only when both
    ''' report True.
    ''' </summary>
    Public Function deleteLayerFromLayerID(ByVal LayerID As Short, ByVal zumenID As Short) As Boolean
        deleteLayerFromLayerID = False

        Dim retValueTable As Boolean
        Dim retValueMemoryy As Boolean
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            '移動先レイヤが存在しない場合
            Exit Function
        End If
        retValueTable = deleteLayerTableDataFromLayerID(LayerID, layerTableData.Item(zumenID))
        retValueMemoryy = deleteLayerMemoryFromLayerID(LayerID, zumenID)
        If retValueTable = True And retValueMemoryy = True Then
            deleteLayerFromLayerID = True
        End If

    End Function

    ''' <summary>
    ''' Walks the layer's mim chain from lpStart through lpLayerNext, for at most dataCount steps,
    ''' and returns the last mim. An empty layer gives zero with True. A missing table or a zero
    ''' layer pointer gives zero with False.
    ''' </summary>
    Public Function getLastMimPtrFromLayerPtr(ByVal layerPtr As IntPtr, ByVal zumenID As Short, ByRef lastMimPtr As IntPtr) As Boolean
        getLastMimPtrFromLayerPtr = False
        Dim nowLayerWrapper As M_Layer
        Dim nowMimPtr As IntPtr
        Dim nowMimWrapper As M_MinData   'Minのメモリー

        lastMimPtr = IntPtr.Zero
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            '移動先レイヤが存在しない場合
            Exit Function
        End If
        If layerPtr.Equals(IntPtr.Zero) Then
            '未存在の場合は何もしないでfalse
            Exit Function
        End If
        Call GetLayerWrapper(nowLayerWrapper, layerPtr)
        If nowLayerWrapper.dataCount = 0 Then
            getLastMimPtrFromLayerPtr = True
            Exit Function
        End If

        nowMimPtr = nowLayerWrapper.lpStart
        lastMimPtr = nowMimPtr
        For ii As Integer = 0 To nowLayerWrapper.dataCount - 1
            Call GetMim2(nowMimWrapper, nowMimPtr)
            If nowMimWrapper.lpLayerNext.Equals(IntPtr.Zero) Or ii = nowLayerWrapper.dataCount - 1 Then
                Exit For
            End If
            nowMimPtr = nowMimWrapper.lpLayerNext
        Next

        lastMimPtr = nowMimPtr

        getLastMimPtrFromLayerPtr = True
    End Function


    ''' <summary>
    ''' Detaches every selected mim, and every mim of each selected group, from its layer chain by
    ''' moving it to layer -1. The append point is passed as the literal IntPtr.Zero, so each
    ''' detached mim has no previous link and none are chained to one another. Individual failures
    ''' are ignored.
    ''' </summary>
    Public Function deleteSelectDataSetLayerLink(ByVal zumenID As Short, ByVal selectedMimData() As IntPtr, ByVal selecteGroupData() As IntPtr) As Boolean

        Dim ii, jj As Integer
        deleteSelectDataSetLayerLink = False
        '１．移動データのミムリンクに設定する



        '選択されたグループデータを移動する
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            Exit Function
        End If

        Dim nowGrpPtr As IntPtr
        Dim nowMIMptr As IntPtr
        Dim nowGrpWrapper As M_GroupData
        Dim nowMimWrapper As M_MinData

        For ii = 1 To UBound(selecteGroupData)
            nowGrpPtr = selecteGroupData(ii)    '移動データがグループの時
            If nowGrpPtr.Equals(IntPtr.Zero) = False Then
                GetGroup2(nowGrpWrapper, nowGrpPtr)
                nowMIMptr = nowGrpWrapper.Lpstart
                For jj = 0 To nowGrpWrapper.uiCount - 1
                    If nowMIMptr.Equals(IntPtr.Zero) Then  'つねにさくじょされたゴミデータはスキップ　
                        Exit For
                    End If
                    moveLayerMimData(nowMIMptr, -1, zumenID, IntPtr.Zero)
                    Call GetMim2(nowMimWrapper, nowMIMptr)
                    nowMIMptr = nowMimWrapper.Lpafter
                Next
            End If
        Next

        For ii = 1 To UBound(selectedMimData)    '選択されたミムをlastにセットする
            nowMIMptr = selectedMimData(ii)
            moveLayerMimData(nowMIMptr, -1, zumenID, IntPtr.Zero)
        Next


        deleteSelectDataSetLayerLink = True
    End Function


    ''' <summary>
    ''' Compares the layer of each selected group's first mim and of each selected mim against the
    ''' first one seen, with -1 as the not-yet-set marker. Groups with no start mim are skipped. Any
    ''' mismatch returns False, and so does an empty selection.
    ''' </summary>
    Public Function checkSelectDataInSameLayer(ByVal zumenID As Short, ByVal selectedMimData() As IntPtr, ByVal selecteGroupData() As IntPtr) As Boolean
        '選択されたデータがすべて同一レイヤにある場合(選択されていないときは)true 複数にレイヤに渡るときは　false
        checkSelectDataInSameLayer = True
        Dim ii As Integer
        Dim foundLayer As Boolean = False
        Dim nowLayer As Short = -1
        Dim nowGrpWrapper As M_GroupData
        Dim nowMimWrapper As M_MinData

        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            checkSelectDataInSameLayer = False
            Exit Function
        End If
        For ii = 1 To UBound(selecteGroupData)
            Call GetGroup2(nowGrpWrapper, selecteGroupData(ii))
            If nowGrpWrapper.Lpstart.Equals(IntPtr.Zero) Then
                Continue For    '要素がない場合は次をチェック
            End If
            Call GetMim2(nowMimWrapper, nowGrpWrapper.Lpstart)
            If nowLayer = -1 Then
                nowLayer = nowMimWrapper.uiLayerID     '初回だけ値セットするところを通る
            Else
                If nowLayer <> nowMimWrapper.uiLayerID Then
                    checkSelectDataInSameLayer = False
                    Exit Function
                End If
            End If
        Next

        For ii = 1 To UBound(selectedMimData)
            Call GetMim2(nowMimWrapper, selectedMimData(ii))
            If nowLayer = -1 Then
                nowLayer = nowMimWrapper.uiLayerID     '初回だけ値セットするところを通る
            Else
                If nowLayer <> nowMimWrapper.uiLayerID Then
                    checkSelectDataInSameLayer = False
                    Exit Function
                End If
            End If
        Next
        If nowLayer = -1 Then
            'データが選択されていない場合
            checkSelectDataInSameLayer = False
            Exit Function
        End If

    End Function


    ''' <summary>
    ''' True when the native record for the id holds at least one mim (dataCount not 0). It is False
    ''' when the drawing has no table or the count is 0.
    ''' </summary>
    Public Function checkLayerMimDataExistsForLayerID(ByVal LayerID As Short, ByVal zumenID As Short) As Boolean
        checkLayerMimDataExistsForLayerID = False
        Dim nowLayerPtr As IntPtr   '現在のレイヤ
        Dim LayerWrapper_work As M_Layer
        If CheckLayerDataExists(zumenID) <> LAYER_EXIST Then
            Exit Function
        End If

        GetLayerPtrFromLayerID(LayerID, zumenID, nowLayerPtr)

        Call GetLayerWrapper(LayerWrapper_work, nowLayerPtr)

        If LayerWrapper_work.dataCount = 0 Then
            '' 該当レイヤIDのミムデータが存在していない
            Exit Function
        Else
            '該当レイヤIDのミムデータが存在する

        End If
        checkLayerMimDataExistsForLayerID = True
    End Function

    ''' <summary>
    ''' Returns the entry's output flag. A Nothing or empty list, or an id that is not found, gives
    ''' False.
    ''' </summary>
    Public Function CheckLayerOutputFromLayerID(ByVal LayerID As Short, ByVal nowLayerTableData As List(Of LayerTable)) As Boolean
        CheckLayerOutputFromLayerID = False
        If nowLayerTableData Is Nothing OrElse nowLayerTableData.Count = 0 Then
            '空の時は何もしない
            Exit Function
        End If
        Dim dataIndex As Short = GetLayerIndexFromLayerID(LayerID, nowLayerTableData)
        If dataIndex = -1 Then
            '存在しない場合
            Exit Function
        End If
        If (nowLayerTableData.Item(dataIndex).output) Then
            CheckLayerOutputFromLayerID = True
            Exit Function
        End If


    End Function

    ''' <summary>
    ''' Applies the favourite settings to the table entries from BeforeDXFReadLayerCount onward,
    ''' meaning those added by the last DXF read. Settings rows 0 to 7 hold condition ids and rows 8
    ''' to 15 hold output flags, for black, red, yellow, lime, cyan, blue, magenta and a custom
    ''' colour. Example: a red entry takes rows 1 and 9. Colours outside these are left unchanged.
    ''' </summary>
    Public Function SetColorLayerCond() As Boolean
        SetColorLayerCond = False
        Dim layerData As List(Of LayerTable) = New List(Of LayerTable)
        Dim eachdatalayer As LayerTable
        Dim colorTable As Integer
        Dim layerCount As Short
        Dim layerIndex As Short
        Dim beforeReadLayerCount As Short
        beforeReadLayerCount = BeforeDXFReadLayerCount

        '最新のレイヤテーブルを作成する
        If CheckLayerDataExists(Eizumenid) <> LAYER_EXIST Then
            Exit Function
        End If
        Call CopyLayerListData(layerTableData.Item(Eizumenid), layerData)
        FavSettingsOpen()
        ' Row 16 supplies the eighth, custom colour. Select Case takes the first matching case, so
        ' if it equals one of the seven fixed colours, that fixed colour's rows are used.
        Dim LayerColor As Integer = Setup.FavSettings.Item(16, 0).Value
        For layerCount = beforeReadLayerCount To layerData.Count - 1
            eachdatalayer = layerData(layerCount)
            colorTable = eachdatalayer.layerColor
            Select Case colorTable
                ' Stored layer colours are compared as OLE colour integers, which is the format
                ' ToOle produces.
                Case System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)   ' 黒
                    layerIndex = 0
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value

                Case System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red)   ' 赤
                    layerIndex = 1
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value

                Case System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Yellow) ' 黄
                    layerIndex = 2
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value

                Case System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Lime)   ' 緑
                    layerIndex = 3
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value

                Case System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Cyan)   ' 水色
                    layerIndex = 4
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value

                Case System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue)   ' 青
                    layerIndex = 5
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value

                Case System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Magenta)   ' 紫
                    layerIndex = 6
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value

                Case LayerColor
                    layerIndex = 7
                    eachdatalayer.conditionID = Setup.FavSettings.Item(layerIndex, 0).Value
                    eachdatalayer.output = Setup.FavSettings.Item(layerIndex + 8, 0).Value


                Case Else

            End Select
            layerData(layerCount) = eachdatalayer
        Next
        Call CopyLayerListData(layerData, layerTableData(Eizumenid))
        SetColorLayerCond = True
    End Function

    Public Function CreateCommentLayer(ByVal zumenID As Short) As Boolean
        Dim CommentLayerData As LayerTable
        CreateCommentLayer = False
        ' With no layers yet, the comment layer becomes the only entry, so it is marked working
        ' and keeps the id Initialize gives it.
        If CheckLayerDataExists(Eizumenid) <> LAYER_EXIST Then
            Call addLayerTable(zumenID)
            CommentLayerData.Initialize()
            CommentLayerData.layerColor = INIFileData.Other.CommentLayerColor
            CommentLayerData.layerName = COMMENT_LAYER_NAME
            CommentLayerData.working = True
            CommentLayerData.output = INIFileData.Other.CommentOutput
            CommentLayerData.conditionID = COMMENT_CONDITION_ID
            layerTableData(zumenID).Add(CommentLayerData)
            createLayerFromLayerID(CommentLayerData.layerID, zumenID)
            CreateCommentLayer = True
        Else
            ' Only one entry named COMMENT_LAYER_NAME is allowed. If it already exists, nothing is
            ' added and the result is False.
            If GetLayerIndexFromLayerName(COMMENT_LAYER_NAME, layerTableData(zumenID)) <> -1 Then
                '存在している場合は作成しない
                CreateCommentLayer = False
                Exit Function
            End If
            Call addLayerTable(zumenID)
            CommentLayerData.Initialize()
            CommentLayerData.layerColor = INIFileData.Other.CommentLayerColor
            CommentLayerData.layerName = COMMENT_LAYER_NAME
            CommentLayerData.working = False
            CommentLayerData.output = INIFileData.Other.CommentOutput
            CommentLayerData.conditionID = COMMENT_CONDITION_ID
            ' The new id is the current entry count. Example: 4 entries, so layerID 4. This stays
            ' distinct only while ids run 0 to Count - 1, as LayerDataIDReet leaves them.
            CommentLayerData.layerID = layerTableData(zumenID).Count
            layerTableData(zumenID).Add(CommentLayerData)
            createLayerFromLayerID(CommentLayerData.layerID, zumenID)
            CreateCommentLayer = True
        End If


    End Function
    ''' <summary>
    ''' Returns the list position of the first entry with this exact name, or -1. The position
    ''' equals the layerID only while ids match positions.
    ''' </summary>
    Public Function GetLayerIDfromName(ByVal name As String) As Short
        If layerTableData(Eizumenid) Is Nothing Then Return -1
        For i As Integer = 0 To layerTableData(Eizumenid).Count - 1
            If name.Equals(layerTableData(Eizumenid).Item(i).layerName) Then
                Return i
            End If
        Next
        Return -1
    End Function
End Module
