''' <summary>
''' Shared state and helpers for DXF import: three routines rewrite a DXF file in place through a
''' temporary file, color helpers turn DXF color numbers or RGB values into OLE color integers, and
''' layer lookups map a color or name to an index in DXFReadLayerList or DXFreadL. Layer lookups
''' append an entry when nothing matches, so the returned index is always valid for the list they
''' search. getLayerIDFromColor reads the module fields IsDimention and Databuff1, so callers must
''' set those before each call. The file routines share FileNum.
''' </summary>
Module DXF_m
Public Structure Poly_ver
    Dim Vx As Single
    Dim Vy As Single
    Dim Vbulge As Single
    Dim Vflag As Single
End Structure
''' <summary>
''' A bound of 2 gives three elements, indices 0 to 2.
''' </summary>
Public P_Vertex(2) As Poly_ver
Public SolidData(2) As Poly_ver
Public Structure SpEnd
    Dim Ex As Single
    Dim Ey As Single
End Structure
''' <summary>
''' A bound of 1 gives two elements, so this holds a start and an end point.
''' </summary>
Public P_SplineEnd(1) As SpEnd
Public Structure T_Elename
    Dim Fukugouname As String
    Dim Elebuff() As DataElement
    Dim EleCount As Short
    '↓弟妹用()
    Dim CompFigureNo() As Short
    Dim CompFigureCount As Short
End Structure
Public Structure T_CompFigure '構成要素用
    Dim InsertUIFlag As Short 'INSERTせいUIﾌﾗｸﾞ番号
    Dim InsertName As String '挿入名称
    Dim InsertPointX As Single 'INSERTせい
    Dim InsertPointY As Single 'INSERTせい
    Dim InsertZoomX As Single 'INSERTせい
    Dim InsertZoomY As Single
End Structure
Public Elename() As T_Elename
Public CompFigures() As T_CompFigure
Public CompFiguresCount As Int16
Public BlockCompFigures() As T_CompFigure
Public BlockCompFiguresCount As Int16
Public overflg As Short
Public Mmove As New MemoryMove '補間移動クラス
Public LayerFlag As Short

''' <summary>
''' Reads the file one character at a time and cuts it into lines at each line feed. Each line is
''' written to a temp file with PrintLine, and the temp file then overwrites the source.
''' </summary>
Public Sub OptionDxfRead(ByRef FileName As String)
    Dim r_p As Short
    On Error GoTo Readok
    'バックアップ・ファイル出力
    Dim r_ln As String
    Dim w_ln As String
    Dim Sw_fNum As Short
    Dim w_pAth As String
    '見出しファイルを開く
    Dim Nsch As String
    Dim node As String
    FileNum = FreeFile()
    FileOpen(FileNum, FileName, OpenMode.Input)
    'テンポラリーファイルを開く
    Sw_fNum = FreeFile()
    w_pAth = "temp"
    ' Tries "temp", then "temp1", "temp2" and so on, stopping at the first name that Dir reports
    ' as not yet present.
    Do
        r_p = r_p + 1
        Nsch = Dir(w_pAth, vbDirectory)
        node = Dir(w_pAth, vbNormal)
        If Nsch = vbNullString And Nsch = vbNullString Then
            Exit Do
        End If
        w_pAth = "temp" & r_p
    Loop
    'テンポラリーファイルを開く
    FileOpen(Sw_fNum, w_pAth, OpenMode.Append)
    ' The first character is read ahead, so r_ln always holds the start of the line being built.
    r_ln = InputString(FileNum, 1)

    Do
MLOOP1:
        w_ln = InputString(FileNum, 1)
        ' A line equal to "EOF" stops the copy without being written. Otherwise reading past the
        ' end raises an error, and that error also jumps to Readok.
        If w_ln = ControlChars.Lf Then
            '0が見出しの記録子
            If r_ln = "EOF" Then GoTo Readok
            PrintLine(Sw_fNum, r_ln)
            r_ln = InputString(FileNum, 1)
        Else
            r_ln = r_ln & w_ln
        End If
    Loop
    '
Readok:
    FileClose(FileNum)
    FileNum = 0
    FileClose(Sw_fNum)
    Sw_fNum = 0
    ' This runs however Readok was reached, so the source is overwritten even after a read error.
    FileCopy(w_pAth, FileName)
    Kill(w_pAth)
    '
End Sub

''' <summary>
''' Rewrites the file as pairs of lines. The group code line is right-aligned to width 3, the value
''' line is copied unchanged, and the result is True only if the whole file was copied.
''' </summary>
Public Function DotDxfRead(ByRef FileName As String) As Boolean
    Dim r_p As Short
    On Error GoTo Readok
    Dim r_l As Short
    Dim r_ln As String
    Dim Rp2 As Short
    Dim buf As String
    Dim objFile2 As Short
    '
    DotDxfRead = False
    buf = ""
    '
    FileNum = FreeFile()
    FileOpen(FileNum, FileName, OpenMode.Input)

    '****テンポラリーファイルを開く
    objFile2 = FreeFile()
    Dim w_pAth As String
    Dim Nsch As String
    Dim node As String
    w_pAth = "temp"
    Do
        r_p = r_p + 1
        Nsch = Dir(w_pAth, vbDirectory)
        node = Dir(w_pAth, vbNormal)
        If Nsch = vbNullString And Nsch = vbNullString Then
            Exit Do
        End If
        w_pAth = "temp" & r_p
    Loop
    'テンポラリーファイルを開く
    FileOpen(objFile2, w_pAth, OpenMode.Append)
    '
    r_p = 0
    Do While Not EOF(1)
        r_ln = LineInput(FileNum)
MLOOP1:
        ' For example, "8" gives r_l = 2 and becomes "  8". A code of three or more characters
        ' gives r_l ≤ 0, so the loop adds nothing.
        r_l = 3 - Len(r_ln)
        For Rp2 = 1 To r_l
            buf = buf & " "
        Next Rp2
        buf = buf & r_ln
        PrintLine(objFile2, buf)
        r_ln = LineInput(FileNum)
        PrintLine(objFile2, r_ln)
        buf = ""
    Loop
    DotDxfRead = True
' Any error also lands here, and the source file is replaced only when the whole copy
' succeeded.
Readok:
    FileClose(FileNum)
    FileClose(objFile2)
    If DotDxfRead Then FileCopy(w_pAth, FileName)
    Kill(w_pAth)
    '
End Function
''' <summary>
''' Works like DotDxfRead, but first turns each group code into a number and back, so padding and
''' leading zeros are removed before it is right-aligned.
''' </summary>
Public Function AshuDxfRead(ByRef FileName As String) As Boolean
    Dim r_p As Short
    On Error GoTo Readok
    Dim r_l As Short
    Dim r_ln As String
    Dim Rp2 As Short
    Dim buf As String
    Dim objFile2 As Short
    '
    AshuDxfRead = False
    buf = ""
    '
    FileNum = FreeFile()
    FileOpen(FileNum, FileName, OpenMode.Input)
    '****テンポラリーファイルを開く
    objFile2 = FreeFile()
    Dim w_pAth As String
    Dim Nsch As String
    Dim node As String
    w_pAth = "temp"
    Do
        r_p = r_p + 1
        Nsch = Dir(w_pAth, vbDirectory)
        node = Dir(w_pAth, vbNormal)
        If Nsch = vbNullString And Nsch = vbNullString Then
            Exit Do
        End If
        w_pAth = "temp" & r_p
    Loop
    'テンポラリーファイルを開く
    FileOpen(objFile2, w_pAth, OpenMode.Append)
    '
    r_p = 0
    Do While Not EOF(1)
        r_ln = LineInput(FileNum)
MLOOP1:
        ' For example, "010" becomes 10 and then " 10". A code that is not a number raises an
        ' error, so the result stays False and the source is not replaced.
        r_l = CShort(r_ln)
        r_ln = CStr(r_l)
        r_l = 3 - Len(r_ln)
        For Rp2 = 1 To r_l
            buf = buf & " "
        Next Rp2
        buf = buf & r_ln
        PrintLine(objFile2, buf)
        r_ln = LineInput(FileNum)
        PrintLine(objFile2, r_ln)
        buf = ""
    Loop
    AshuDxfRead = True
Readok:
    FileClose(FileNum)
    FileClose(objFile2)
    If AshuDxfRead Then FileCopy(w_pAth, FileName)
    Kill(w_pAth)
    '
End Function

''' <summary>
''' Maps DXF color numbers 0 to 8 to OLE colors. Both 0 and 7 give black, 8 gives white, and any
''' other number gives -1.
''' </summary>
Public Function SetDxfToCamColor(ByRef Color As Int32) As Int32
    Dim result As Int32 = -1
    Select Case Color
        Case 0
            result = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Case 1
            result = ColorTranslator.ToOle(System.Drawing.Color.Red)
        Case 2
            result = ColorTranslator.ToOle(System.Drawing.Color.Yellow)
        Case 3
            result = ColorTranslator.ToOle(System.Drawing.Color.Lime)
        Case 4
            result = ColorTranslator.ToOle(System.Drawing.Color.Cyan)
        Case 5
            result = ColorTranslator.ToOle(System.Drawing.Color.Blue)
        Case 6
            result = ColorTranslator.ToOle(System.Drawing.Color.Magenta)
        Case 7
            result = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Case 8
            result = ColorTranslator.ToOle(System.Drawing.Color.White)
    End Select

    Return result
End Function
''' <summary>
''' Pure white is drawn as black, and every other RGB value passes through unchanged. ToOle keeps
''' only red, green and blue, so the alpha value has no effect on the result, although FromArgb
''' rejects an alpha value outside 0 to 255.
''' </summary>
Public Function GetARGBColor(ByVal color_A As Short, ByVal color_R As Byte, ByVal color_G As Byte, ByVal color_B As Byte) As Int32


    If color_R = 255 And color_G = 255 And color_B = 255 Then
        color_R = 0
        color_G = 0
        color_B = 0

    End If


    Dim argb As Color = Color.FromArgb(color_A, color_R, color_G, color_B)

    Dim result As Int32 = System.Drawing.ColorTranslator.ToOle(argb)
    Return result
End Function

Public Function getLayerIDFromColor(ByVal colorData As Int32) As Short


    getLayerIDFromColor = 0

    Dim i As Integer

    Dim readLayer As DXFLayer = New DXFLayer
    Dim layerId As Short = -1

    '検索
    getLayerIDFromColor = 0

    '寸法線
    If IsDimention Then

        ' A dimension or a text entity goes to its sorted layer only when its setting is 1. If
        ' that layer name is not in the list, GetDXFLayerID returns -1.
        If Setup.FavSettings(20, 0).Value = 1 Then
            getLayerIDFromColor = GetDXFLayerID("DIMENTION_sorted")
            GoTo EndSub
        End If
        '文字
    ElseIf Databuff1.uiType = 7 Then
        If Setup.FavSettings(18, 0).Value = 1 Then
            getLayerIDFromColor = GetDXFLayerID("TEXT_sorted")
            GoTo EndSub
        End If
    End If

    ' When several layers share a color, the first one wins.
    For i = 0 To DXFReadLayerList.Count - 1

        If DXFReadLayerList(i).Color = colorData Then
            getLayerIDFromColor = CType(i, Short)
            GoTo EndSub
        End If

    Next i

    ' A color not seen before gets a new layer named "Layer", and the result is its index, Count -
    ' 1.
    readLayer.Color = colorData
    readLayer.Name = "Layer"
    DXFReadLayerList.Add(readLayer)

    getLayerIDFromColor = DXFReadLayerList.Count - 1


EndSub:

End Function


''' <summary>
''' Returns 0 whatever the color.
''' </summary>
Public Function SetUiFlagC(ByRef Color As Int32) As Short


    SetUiFlagC = 0
    Exit Function

End Function
''' <summary>
''' Looks up the first layer with this exact name and passes its color to SetUiFlagC. If no layer
''' matches, the default 0 is returned.
''' </summary>
Public Function SetUiFlagN(ByRef Name As String) As Short

    Dim i As Short
    For i = 0 To UBound(DXFreadL)
        If Name = DXFreadL(i).Name Then
            SetUiFlagN = SetUiFlagC(DXFreadL(i).Color)
            Exit For
        End If
    Next i

End Function



''' <summary>
''' Returns the group code as a number, or -1 if the text is not a code. The first character must be
''' a space and the text must be under five characters long, so a code padded to width 3 passes only
''' when it has one or two digits, as in "  8" → 8.
''' </summary>
Public Function chkGcode(ByRef Name As String) As Short

    On Error GoTo L1

    chkGcode = -1

    Dim c As Char
    ' Converting a String to a Char keeps only its first character.
    c = Name

    If (" " = c) Then


        If 5 > Len(Name) Then

            ' If the conversion fails, control jumps to L1 and the -1 set earlier stays.
            chkGcode = CType(Name, Short)

            Exit Function

        End If


    End If

L1:
End Function

Public Function oldDXF_GetLayerID(name As String) As Short

    Dim i As Short

    For i = 0 To DXFreadL.Length - 1 Step 1

        ' The name must match exactly and case-sensitively. A name no LAYER table gave (an R12 file
        ' may have no TABLES section) is added to the list.
        If name.Equals(DXFreadL(i).Name) Then
            Return i
        End If

    Next

    ' The array grows by one element. The new entry gets only a name, so its Color keeps its
    ' default value. DXFreadL must already be allocated.
    ReDim Preserve DXFreadL(DXFreadL.Length)
    DXFreadL(DXFreadL.Length - 1).Name = name
    Return DXFreadL.Length - 1

End Function

''' <summary>
''' The name must match exactly and case-sensitively. The result is -1 when the list is Nothing or
''' no name matches.
''' </summary>
Public Function GetDXFLayerID(name As String) As Short

    Dim i As Short

    If DXFReadLayerList IsNot Nothing Then

        For i = 0 To DXFReadLayerList.Count - 1 Step 1

            If name.Equals(DXFReadLayerList(i).Name) Then
                Return i
            End If

        Next
    End If

    Return -1

End Function

Public DxfB As DXFBase
''' <summary>
''' This is the input file number shared by the read routines. OptionDxfRead sets it back to 0 after
''' closing the file.
''' </summary>
Public FileNum As Short
Public iReadcount As Integer
Public Token As String
Public DoEventsFlag As Boolean
Public BdClickFlag As Boolean
Public ReClickFlag As Boolean
Public NextData As Boolean
Public EBlockFlag As Boolean
Public EDxfsize As IntPtr
Public IsInsert As Boolean = False
''' <summary>
''' getLayerIDFromColor reads both this field and Databuff1.uiType to choose the sorted dimension or
''' text layer.
''' </summary>
Public IsDimention As Boolean = False
Public Databuff1 As DataElement

End Module
