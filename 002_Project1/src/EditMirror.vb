''' <summary>
''' Mirrors the selected single items and groups in place, either horizontally or vertically,
''' depending on gHorizon. Edit_Exe first draws every selected element with a white pen. It then
''' restores the foreground colour and reflects each element of a single item across that item's
''' bounds (MirrorMimDataChange), and each element of a group across the group bounds plus offset
''' (MirrorGroupDataChange). Each reflected element is written back and redrawn. Both helpers work
''' on the shared buffers Databuff1, E_Mindata and E_Groupdata, so GetEle2, GetMim2 or GetGroup2
''' must load them before each call. The selection arrays are cleared at the end on both the normal
''' and the error path.
''' </summary>
Friend Class EditMirror
    Public gHorizon As Boolean
    Private DataEdit As New EditData

    Public Sub Constracta()
        DataEdit.Constracta()
    End Sub

    Public Sub ParamSet()
        DataEdit.ParamSet()
    End Sub

    Public Sub Edit_Exe()
        ' Any runtime error skips the remaining steps and jumps to the cleanup label, so EditMode
        ' is still reset and the selection still cleared after a failure.
        On Error GoTo ExitSub

        Dim lp, lpg As IntPtr
        Dim i, j, kk, k, n As Short
        Dim mc As Short = 0

        UndoLayerFlag = False

        UndoSet(2)
        ' While the pen is white, each Mread4 call below draws the elements at their current,
        ' unmirrored positions in white.
        UNewfig(Eizumenid).drawPen.Color = Color.White
        For i = 1 To SeekCount
            ' The offsets are zeroed so that no leftover group offset from an earlier GetGroup2 is
            ' carried into single items.
            E_Groupdata.OfsetX = 0
            E_Groupdata.OfsetY = 0
            GetMim2(E_Mindata, SeekCatchdata(i))
            lp = E_Mindata.Lpstart
            For j = 1 To E_Mindata.uiCount
                GetEle2(Databuff1, lp)
                Dataread2.Mread4(Eizumenid, SsRitu)
                lp = Databuff1.Lpafter
            Next
        Next

        'グループ内のものなら
        Dim idrawsel As Integer = SeekCountGroup * 2
        For i = 1 To SeekCountGroup
            GetGroup2(E_Groupdata, SeekCatchGroup(i))
            ' Group members form a chain: each item's Lpafter leads to the next item, and each
            ' element's Lpafter leads to the next element inside that item.
            lpg = E_Groupdata.Lpstart
            idrawsel += E_Groupdata.uiCount
            For j = 1 To E_Groupdata.uiCount
                GetMim2(E_Mindata, lpg)
                lp = E_Mindata.Lpstart
                lpg = E_Mindata.Lpafter
                idrawsel += E_Mindata.uiCount
                For k = 1 To E_Mindata.uiCount
                    GetEle2(Databuff1, lp)
                    Dataread2.Mread4(Eizumenid, SsRitu)
                    lp = Databuff1.Lpafter
                Next
            Next
        Next
        UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor

        ' This pass runs from 1 to the upper bound of SeekCatchdata, with the pen colour already
        ' restored, so each element is rewritten and then redrawn at its mirrored position by
        ' Mread5.
        For i = 1 To UBound(SeekCatchdata)
            E_Groupdata.OfsetX = 0
            E_Groupdata.OfsetY = 0
            GetMim2(E_Mindata, SeekCatchdata(i))
            mc = E_Mindata.uiCount
            lp = E_Mindata.Lpstart
            For j = 1 To mc
                'データの読み出し
                GetEle2(Databuff1, lp)
                'データの編集
                MirrorMimDataChange(gHorizon)
                'データのセット
                SetElementWrapper(lp, Databuff1)
                ' The next-element link is taken from Databuff1 after the write, so it comes from
                ' the buffer rather than from a re-read of the stored copy.
                lp = Databuff1.Lpafter

                Dataread2.Mread5(Eizumenid, SsRitu)

            Next
        Next
        '位置変更されたグループの再表示
        For n = 1 To SeekCountGroup
            ' E_Groupdata now holds this group's bounds and offsets, which MirrorGroupDataChange
            ' reads for every element of every member.
            GetGroup2(E_Groupdata, SeekCatchGroup(n))
            lpg = E_Groupdata.Lpstart
            For kk = 1 To E_Groupdata.uiCount
                GetMim2(E_Mindata, lpg)
                lpg = E_Mindata.Lpafter
                mc = E_Mindata.uiCount
                lp = E_Mindata.Lpstart
                For j = 1 To mc
                    'データの読み出し
                    GetEle2(Databuff1, lp)
                    'データの編集
                    MirrorGroupDataChange(gHorizon)
                    'データのセット
                    SetElementWrapper(lp, Databuff1)
                    lp = Databuff1.Lpafter

                    Dataread2.Mread5(Eizumenid, SsRitu)

                Next
            Next
        Next


' Reached after normal completion and after an error alike: the two selection arrays are shrunk to
' a single slot and the catch state is cleared through EditData.
ExitSub:
        EditMode = ""
        ReDim SeekCatchdata(0)
        ReDim SeekCatchGroup(0)
        Catch_Shokika()

    End Sub


    ''' <summary>
    ''' Reflects a rectangle, first shifted by the current group offset, across the centre of the
    ''' group bounds. Left and right swap roles so that left stays the smaller value: group left 10
    ''' and right 50 with element left 20 and right 30 give a new left of 60 − 30 = 30 and a new
    ''' right of 60 − 20 = 40. The vertical case uses Top and Bottom the same way, and the result
    ''' keeps the offset added.
    ''' </summary>
    Private Sub MirrorBoundChange(ByRef EBounds As FloatRect)
        'Bounds-----------------------------------------------------------
        Dim hb, gb, jb, ob As Double
        hb = EBounds.rectLeft + E_Groupdata.OfsetX
        gb = EBounds.Top + E_Groupdata.OfsetY
        jb = EBounds.rectRight + E_Groupdata.OfsetX
        ob = EBounds.Bottom + E_Groupdata.OfsetY
        If gHorizon = True Then
            EBounds.rectLeft = -jb + E_Groupdata.Bounds.rectRight + E_Groupdata.Bounds.rectLeft
            EBounds.Top = gb
            EBounds.rectRight = -hb + E_Groupdata.Bounds.rectRight + E_Groupdata.Bounds.rectLeft
            EBounds.Bottom = ob
        Else
            EBounds.rectLeft = hb
            EBounds.Top = -ob + E_Groupdata.Bounds.Top + E_Groupdata.Bounds.Bottom
            EBounds.rectRight = jb
            EBounds.Bottom = -gb + E_Groupdata.Bounds.Top + E_Groupdata.Bounds.Bottom
        End If
    End Sub


    ''' <summary>
    ''' Uses the same reflection as MirrorBoundChange, but across the bounds of the current
    ''' E_Mindata item and with no group offset applied.
    ''' </summary>
    Private Sub MirrorBoundChange2(ByRef EBounds As FloatRect)
        'Bounds-----------------------------------------------------------
        Dim hb, gb, jb, ob As Double
        hb = EBounds.rectLeft
        gb = EBounds.Top
        jb = EBounds.rectRight
        ob = EBounds.Bottom
        If gHorizon = True Then
            EBounds.rectLeft = -jb + E_Mindata.Bounds.rectRight + E_Mindata.Bounds.rectLeft
            EBounds.Top = gb
            EBounds.rectRight = -hb + E_Mindata.Bounds.rectRight + E_Mindata.Bounds.rectLeft
            EBounds.Bottom = ob
        Else
            EBounds.rectLeft = hb
            EBounds.Top = -ob + E_Mindata.Bounds.Top + E_Mindata.Bounds.Bottom
            EBounds.rectRight = jb
            EBounds.Bottom = -gb + E_Mindata.Bounds.Top + E_Mindata.Bounds.Bottom
        End If
    End Sub

    ''' <summary>
    ''' Reflects the element in Databuff1 across the bounds of E_Groupdata. Horizontally, x becomes
    ''' Left + Right − x, so with bounds 0 to 100 an X1 of 30 becomes 70; vertically, y becomes Top
    ''' + Bottom − y. Points get the group offset added first and are written back with that offset
    ''' included.
    ''' </summary>
    Private Sub MirrorGroupDataChange(ByRef Horizon As Boolean)
        '入力　中心座標　とりだした座標　向きによる接続点の移動
        With Databuff1
            Dim X, Y, Xe, Ye As Single
            Dim dx, dy, dex, dey As Double

            X = .X1 + E_Groupdata.OfsetX
            Y = .Y1 + E_Groupdata.OfsetY
            ' For types 4 and 7 the second point is read without the offset and is never
            ' reflected; it is written back unchanged.
            If .uiType = 4 Or .uiType = 7 Then
                Xe = .X2
                Ye = .Y2
            Else
                Xe = .X2 + E_Groupdata.OfsetX
                Ye = .Y2 + E_Groupdata.OfsetY
            End If
            dx = X
            dy = Y
            dex = Xe
            dey = Ye
            If Horizon = True Then
                ' For type 3 only the first point is reflected; X2 and Y2 keep their values.
                If .uiType = 3 Then
                    .X1 = -dx + E_Groupdata.Bounds.rectRight + E_Groupdata.Bounds.rectLeft
                    .Y1 = dy
                Else
                    .X1 = -dx + E_Groupdata.Bounds.rectRight + E_Groupdata.Bounds.rectLeft
                    .Y1 = dy
                    If .uiType = 7 Then
                        .X2 = dex
                        .Y2 = dey
                    ElseIf .uiType = 4 Then
                        .X2 = dex
                        .Y2 = dey
                        ' Type 4 keeps its second point and turns its angle instead, so 30 becomes
                        ' 150; the vertical branch applies the same formula.
                        .angle = 180 - .angle
                    Else
                        .X2 = -dex + E_Groupdata.Bounds.rectRight + E_Groupdata.Bounds.rectLeft
                        .Y2 = dey
                    End If
                End If
            Else
                If .uiType = 3 Then
                    .X1 = dx
                    .Y1 = -dy + E_Groupdata.Bounds.Top + E_Groupdata.Bounds.Bottom
                Else
                    .X1 = dx
                    .Y1 = -dy + E_Groupdata.Bounds.Top + E_Groupdata.Bounds.Bottom
                    If .uiType = 7 Then
                        .X2 = dex
                        .Y2 = dey
                    ElseIf .uiType = 4 Then
                        .X2 = dex
                        .Y2 = dey
                        .angle = 180 - .angle
                    Else
                        .X2 = dex
                        .Y2 = -dey + E_Groupdata.Bounds.Top + E_Groupdata.Bounds.Bottom
                    End If
                End If

            End If
            ' This runs after either direction, so a type 2 angle of 40 ends as −40.
            If .uiType = 2 Then
                .angle = -.angle
            End If
        End With
    End Sub

    ''' <summary>
    ''' Follows the same per-type rules as MirrorGroupDataChange, but reflects across the bounds of
    ''' E_Mindata and adds no offset; Databuff1 must already hold an element of that item.
    ''' </summary>
    Private Sub MirrorMimDataChange(ByRef Horizon As Boolean)
        '入力　中心座標　とりだした座標　向きによる接続点の移動
        With Databuff1
            Dim X, Y, Xe, Ye As Single
            Dim dx, dy, dex, dey As Double

            X = .X1
            Y = .Y1
            If .uiType = 4 Or .uiType = 7 Then
                Xe = .X2
                Ye = .Y2
            Else
                Xe = .X2
                Ye = .Y2
            End If

            dx = X
            dy = Y
            dex = Xe
            dey = Ye
            If Horizon = True Then
                If .uiType = 3 Then
                    .X1 = -dx + E_Mindata.Bounds.rectRight + E_Mindata.Bounds.rectLeft
                    .Y1 = dy
                Else
                    .X1 = -dx + E_Mindata.Bounds.rectRight + E_Mindata.Bounds.rectLeft
                    .Y1 = dy
                    If .uiType = 7 Then
                        .X2 = dex
                        .Y2 = dey
                    ElseIf .uiType = 4 Then
                        .X2 = dex
                        .Y2 = dey
                        .angle = 180 - .angle
                    Else
                        .X2 = -dex + E_Mindata.Bounds.rectRight + E_Mindata.Bounds.rectLeft
                        .Y2 = dey
                    End If
                End If
            Else
                If .uiType = 3 Then
                    .X1 = dx
                    .Y1 = -dy + E_Mindata.Bounds.Top + E_Mindata.Bounds.Bottom
                Else
                    .X1 = dx
                    .Y1 = -dy + E_Mindata.Bounds.Top + E_Mindata.Bounds.Bottom
                    If .uiType = 7 Then
                        .X2 = dex
                        .Y2 = dey
                    ElseIf .uiType = 4 Then
                        .X2 = dex
                        .Y2 = dey
                        .angle = 180 - .angle
                    Else
                        .X2 = dex
                        .Y2 = -dey + E_Mindata.Bounds.Top + E_Mindata.Bounds.Bottom
                    End If
                End If
            End If
            If .uiType = 2 Then
                .angle = -.angle
            End If
        End With
    End Sub


    ''' <summary>
    ''' Forwards to the internal EditData instance; Edit_Exe calls this as its last step.
    ''' </summary>
    Public Sub Catch_Shokika()
        DataEdit.Catch_Shokika()
    End Sub

End Class
