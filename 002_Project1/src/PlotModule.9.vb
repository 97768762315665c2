Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Drawing.Color

Partial Module PlotModule


    '=========================================================================
    '   NAME:
    '       CondSetLoad
    '   ARGUMENTS:
    '       None
    '   DESCRIPTION:
    '       Loads Cutting Conditions into Grid on Condition Screen
    '=========================================================================
    Private Sub CondSetLoad()
        ' DIM statement
        Dim PCount As Int16 ' Loop counter for Number of Columns
        Dim IP As Int16 ' Loop counter for Number of Rows
        Dim Mc As Int16 ' Number of Columns
        Dim JData As String ' File Input Data
        Dim Token() As String ' Fields of Input Data
        Dim CurRow As Int16   ' Current Row
        Dim TI As Int16

        ' Set Up Error Handler
        On Error GoTo CondSetError

        Mc = CondSet.grdCondSet.Columns.Count

        ' Token gets Mc + 1 slots, indexes 0 to Mc. Only the first Mc fields are shown.
        ReDim Token(Mc)

        ' Delete all Rows in Grid
        CondSet.grdCondSet.Rows.Clear()
        CondSet.grdCondSet.Rows.Insert(0)

        ' The end bound is fixed when the loop starts, so this removes all but one row. That row
        ' stays last, and every data row is inserted above it.
        For IP = 1 To CondSet.grdCondSet.Rows.Count - 1
            CondSet.grdCondSet.Rows.RemoveAt(0)
        Next IP

        ' Open Cutting Conditions File
        FileOpen(1, CondSetFile, OpenMode.Input, , , )

        ' A failure before this point, such as a missing file, jumps to the label at the end and
        ' leaves the grid with only the blank row. Errors after this point close the file and end
        ' the load.
        On Error GoTo CondSetReadError

        ' The first line is the title and is discarded.
        JData = LineInput(1)

        ' Read File until End of File
        Do While (Not EOF(1))

            ' Line Input from File
            JData = LineInput(1)

            ' Seperate Input Data String into Individual Fields
            GetToken(JData, ",", Token, TI)

            ' Create new Row in Grid
            CurRow = CondSet.grdCondSet.Rows.Count - 1

            ' Inserting at Rows.Count - 1 keeps file order, and the last grid row is never read or
            ' saved as data.
            CondSet.grdCondSet.Rows.Insert(CurRow, "")

            ' Empty fields load as "0", and "True"/"False" load as "1"/"0", so the grid holds only
            ' numeric text.
            For PCount = 0 To Mc - 1

                ' Assign Token values to Grid Row
                If Token(PCount) = "" Then Token(PCount) = "0"
                If Token(PCount) = "True" Then Token(PCount) = "1"
                If Token(PCount) = "False" Then Token(PCount) = "0"
                CondSet.grdCondSet.Item(PCount, CurRow).Value = Token(PCount)

            Next PCount

        Loop

        ' Close Cutting Conditions File
CondSetReadError:
        FileClose(1)

CondSetError:

    End Sub

    '=========================================================================
    '   NAME:
    '       FindCondSet(SelZaiID, SelAtuID)
    '   ARGUMENTS:
    '       SelZaiID : Material ID selected
    '       SelAtuID : Thickness ID selected
    '   DESCRIPTION:
    '       Finds Condition Number for given Material ID and Thickness ID.
    '=========================================================================
    Function FindCondSet(ByVal SelZaiID As Int16, ByVal SelAtuID As Int16) As Int16

        ' DIM statement
        Dim IP As Int16
        Dim Mc As Int16 ' Number of Rows
        Dim TRECD, TZaiID, TAtuID As Int16


        Mc = CondSet.grdCondSet.Rows.Count
        For IP = 0 To Mc - 2
            ' Each lookup moves the grid's current cell to the last cell read, so the user's
            ' selection changes as a side effect.
            CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(0, IP)
            TRECD = CondSet.grdCondSet(0, IP).Value

            CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(1, IP)
            TZaiID = CondSet.grdCondSet(1, IP).Value

            ' Column 0 is compared with the first argument and column 1 with the second. Only the
            ' first matching row is returned.
            If TRECD = SelZaiID And TZaiID = SelAtuID Then

                CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet(2, IP)
                TAtuID = CondSet.grdCondSet(2, IP).Value

                FindCondSet = IP
                Exit For
            End If


        Next IP

        ' If nothing matched, the loop ends with IP = Mc - 1. If the grid has at most one row, the
        ' loop never runs and IP = 0, which also gives -1. A match exits with IP <= Mc - 2 and
        ' keeps the row index.
        If IP >= Mc - 1 Then
            FindCondSet = -1
        End If

    End Function


    Function FindCondSetID(ByVal FindID As Int16) As Int16

        ' DIM statement
        Dim Mc As Int16 ' Number of Rows
        Dim TRECD As Int16
        Dim IP As Int16


        Mc = CondSet.grdCondSet.Rows.Count

        For IP = 0 To Mc - 2
            CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet.Item(CondSet.grdCondSet_CONDNO_Column.Index, IP)
            TRECD = CondSet.grdCondSet.Item(CondSet.grdCondSet_CONDNO_Column.Index, IP).Value

            If FindID = TRECD Then
                FindCondSetID = IP
                Exit For
            End If
        Next IP

        ' Returns -1 when no row matches, by the same loop-end rule as FindCondSet.
        If IP >= Mc - 1 Then
            FindCondSetID = -1
        End If

    End Function

    Sub CondSetSave()
        ' DIM statement
        Dim PCount As Int16 ' Loop counter for Number of Columns
        Dim IP As Int16 ' Loop counter for Number of Rows
        Dim Mc As Int16 ' Number of Rows
        Dim CurData As String ' File Output Data
        Dim Token(8) As String ' Fields of Output Data
        ' Set Up Error Handler
        On Error GoTo CutInputSaveError

        ' Open Cutting Conditions File
        FileOpen(1, CondSetFile, OpenMode.Output, , , )
        ' The title line is written first so the loaders can skip it.
        PrintLine(1, CondSetTitle)
        On Error GoTo 0


        Mc = CondSet.grdCondSet.Rows.Count

        ' Loop through Grid
        For IP = 0 To Mc - 2

            CurData = ""
            ' Loop through Grid Columns
            For PCount = 0 To CondSet.grdCondSet.Columns.Count - 1

                CondSet.grdCondSet.CurrentCell = CondSet.grdCondSet.Item(PCount, IP)

                ' An empty cell is written as 0 and is also set to 0 in the grid itself.
                If CondSet.grdCondSet.Item(PCount, IP).Value Is Nothing Then

                    CondSet.grdCondSet.Item(PCount, IP).Value = 0

                End If

                ' Every row ends with a trailing comma.
                CurData = CurData & CondSet.grdCondSet.Item(PCount, IP).Value & ","

            Next PCount

            ' Write Grid Row into File
            PrintLine(1, CurData)

        Next IP

        ' Close Cutting Conditions File
        FileClose(1)
        Exit Sub

CutInputSaveError:
        MsgBox(Err.Description)

    End Sub

    '=========================================================================
    '   NAME:
    '       JokenLoad
    '   ARGUMENTS:
    '       None
    '   DESCRIPTION:
    '       Loads Joker Cut Conditions into Grid on Joker Condition Screen
    '=========================================================================
    Private Sub JokenLoad()
        ' DIM statement
        Dim PCount As Int16 ' Loop counter for Number of Columns
        Dim IP As Int16 ' Loop counter for Number of Rows
        Dim Mc As Int16 ' Number of Columns
        Dim JData As String ' File Input Data
        Dim Token() As String ' Fields of Input Data
        Dim CurRow As Int16
        Dim TI As Int16

        ' Set Up Error Handler
        On Error GoTo JokenLoadError

        ' Get Number of Columns
        Mc = CondSet.grdJoken.Columns.Count

        ReDim Token(Mc)

        ' Delete all Rows in Grid
        CondSet.grdJoken.Rows.Clear()
        CondSet.grdJoken.Rows.Insert(0)

        For IP = 1 To CondSet.grdJoken.Rows.Count - 1
            CondSet.grdJoken.Rows.RemoveAt(0)
        Next IP

        ' Open Joker Cutting Conditions File
        FileOpen(1, JokenFile, OpenMode.Input, , , )
        On Error GoTo JokenReadError

        ' Line Input from File and Discard (Title of File)
        JData = LineInput(1)
        On Error GoTo 0

        ' Read File until End of File
        Do While (Not EOF(1))

            ' Line input from File
            JData = LineInput(1)

            ' Seperate Input Data String into Individual Fields
            GetToken(JData, ",", Token, TI)

            ' Create new Row in Grid
            CurRow = CondSet.grdJoken.Rows.Count - 1
            CondSet.grdJoken.Rows.Insert(CurRow, "")

            For PCount = 0 To Mc - 1

                ' Assign Token values to Grid Row
                If Token(PCount) = "" Then Token(PCount) = "0"
                If Token(PCount) = "True" Then Token(PCount) = "1"
                If Token(PCount) = "False" Then Token(PCount) = "0"
                CondSet.grdJoken(PCount, CurRow).Value = Token(PCount)

            Next PCount

        Loop

        ' Close Joker Cutting Conditions File
JokenReadError:
        FileClose(1)

JokenLoadError:

    End Sub

    Sub JokenSave()
        ' DIM statement
        Dim PCount As Int16 ' Loop counter for Number of Columns
        Dim IP As Int16 ' Loop counter for Number of Rows
        Dim Mc As Int16 ' Number of Rows
        Dim CurData As String ' File Output Data
        Dim Token(8) As String ' Fields of Output Data
        ' Set Up Error Handler
        On Error GoTo JokenSaveError

        ' Open Joker Cutting Conditions File
        FileOpen(1, JokenFile, OpenMode.Output, , , )

        ' Write Title
        PrintLine(1, JokenTitle)
        On Error GoTo 0

        ' Get Number of Rows
        Mc = CondSet.grdJoken.Rows.Count

        ' Loop through Grid
        For IP = 0 To Mc - 2

            CurData = ""
            ' Loop through Grid Columns
            For PCount = 0 To CondSet.grdJoken.Columns.Count - 1

                If CondSet.grdJoken.Item(PCount, IP).Value Is Nothing Then

                    CondSet.grdJoken.Item(PCount, IP).Value = "0"

                End If

                CondSet.grdJoken.CurrentCell = CondSet.grdJoken.Item(PCount, IP)

                CurData = CurData & CondSet.grdJoken.Item(PCount, IP).Value & ","

            Next PCount

            ' Write Grid Row to File
            PrintLine(1, CurData)

        Next IP

        ' Close Joker Cutting Conditions File
        FileClose(1)
        Exit Sub

JokenSaveError:
        MsgBox(Err.Description)

    End Sub


    Function FindJoken(ByVal FindCondNo As Int16) As Int16

        ' DIM statement
        Dim Mc As Int16 ' Number of Rows
        Dim CondNo As Int16
        Dim IP As Int16

        Mc = CondSet.grdJoken.Rows.Count

        For IP = 0 To Mc - 2
            CondNo = CondSet.grdJoken.Item(CondSet.grdJoken_CONDNO_Column.Index, IP).Value

            If FindCondNo = CondNo Then
                FindJoken = IP
                Exit For
            End If

        Next IP

        ' Returns -1 when no row matches. This lookup leaves the current cell unchanged.
        If IP >= Mc - 1 Then
            FindJoken = -1
        End If

    End Function


    '=========================================================================
    '   NAME:
    '       CutLoad
    '   ARGUMENTS:
    '       None
    '   DESCRIPTION:
    '       Loads Pen Data into Grid on Cutter Screen
    '=========================================================================
    Private Sub CutLoad()
        ' DIM statement
        Dim PCount As Int16 ' Loop counter for Number of Columns
        Dim IP As Int16 ' Loop counter for Number of Rows
        Dim Mc As Int16 ' Number of Columns
        Dim PData As String 'File Input Data
        Dim Token() As String ' Fields of Input Data
        Dim CurRow As Int16
        Dim TI As Int16

        ' Set Up Error Handler
        On Error GoTo NewFileError

        ' Get Number of Columns
        Mc = CondSet.grdPEN.Columns.Count

        ReDim Token(Mc)

        ' Delete all Rows in Grid
        ChDir(EsMyDocFolder)
        CondSet.grdPEN.Rows.Clear()

        CondSet.grdPEN.Rows.Insert(0)

        For IP = 1 To CondSet.grdPEN.Rows.Count - 1
            CondSet.grdPEN.Rows.RemoveAt(0)
        Next IP

        Do While CondSet.grdPEN.Columns.Count < Mc
            CondSet.grdPEN.Columns.Add("", "")
        Loop


        ' Open File
        FileOpen(1, PenFile, OpenMode.Input, , , )
        On Error GoTo CutReadError

        ' Line Input from File and Discard (Title of File)
        PData = LineInput(1)

        On Error GoTo 0
        ' Read File until End of File
        Do While (Not EOF(1))

            ' Line Input from File
            PData = LineInput(1)

            'Seperate Input Data String into Individual Fields
            GetToken(PData, ",", Token, TI)

            ' Create new Row in Grid
            CurRow = CondSet.grdPEN.Rows.Count - 1
            CondSet.grdPEN.Rows.Insert(CurRow, "")

            ' Unlike the other loads, fields are stored exactly as read, with no "0" or 1/0
            ' substitution.
            For PCount = 0 To Mc - 1

                ' Assign Token values to Grid Row
                CondSet.grdPEN.Item(PCount, CurRow).Value = Token(PCount)

            Next PCount

        Loop

        ' Close File
CutReadError:
        FileClose(1)

NewFileError:

    End Sub

    Function FindCutter(ByVal ID As Int16) As Int16

        ' DIM statement
        Dim Mc As Int16 ' Number of Rows
        Dim CurID As Int16
        Dim IP As Int16

        Mc = CondSet.grdPEN.Rows.Count

        For IP = 0 To Mc - 2

            CondSet.grdPEN.CurrentCell = CondSet.grdPEN.Item(CondSet.grdPEN_PENNO_Column.Index, IP)
            CurID = CondSet.grdPEN.Item(CondSet.grdPEN_PENNO_Column.Index, IP).Value

            If ID = CurID Then
                FindCutter = IP
                Exit For
            End If

        Next IP

        ' Returns -1 when no row matches.
        If IP >= Mc - 1 Then
            FindCutter = -1
        End If

    End Function

    Function FindMaterial(ByVal ID As Int16) As Int16
        ' DIM statement
        Dim Mc As Int16 ' Number of Rows
        Dim CurID As Int16
        Dim IP As Int16

        Mc = CondSet.grdZAI.Rows.Count

        For IP = 0 To Mc - 2

            CondSet.grdZAI.CurrentCell = CondSet.grdZAI.Item(0, IP)
            CurID = CondSet.grdZAI.Item(0, IP).Value

            If ID = CurID Then
                FindMaterial = IP
                Exit For
            End If

        Next IP

        ' Returns -1 when no row matches.
        If IP >= Mc - 1 Then
            FindMaterial = -1
        End If

    End Function

    Function FindThickness(ByVal ID As Int16) As Int16
        ' DIM statement
        Dim Mc As Int16 ' Number of Rows
        Dim CurID As Int16
        Dim IP As Int16

        Mc = CondSet.grdATU.Rows.Count

        For IP = 0 To Mc - 2

            CondSet.grdATU.CurrentCell = CondSet.grdATU.Item(0, IP)
            CurID = CondSet.grdATU.Item(0, IP).Value

            If ID = CurID Then
                FindThickness = IP
                Exit For
            End If

        Next IP

        ' Returns -1 when no row matches.
        If IP >= Mc - 1 Then
            FindThickness = -1
        End If

    End Function

    Function FindThicknessM(ByVal ID As Int16) As Double

        FindThicknessM = NowCutCondition_grdCondSet.WorkThickness

    End Function

    '=========================================================================
    '   NAME:
    '       FavSettingsLoad
    '   ARGUMENTS:
    '       None
    '   DESCRIPTION:
    '       Loads Favoutite setting data  into Grid 
    '=========================================================================
    Private Sub FavSettingsLoad()
        ' DIM statement
        Dim PCount, NCol As Int16
        Dim NewGrid As DataGridView
        Dim IP As Int16
        Dim Mc As Int16
        Dim PData As String
        Dim Token() As String
        Dim CurRow As Int16

        Dim RecData As Int64
        Dim Count As Int16
        Dim CMD As String
        Dim FileName As String

        Mc = Setup.FavSettings.Columns.Count
        NewGrid = Setup.FavSettings

        ReDim Token(Mc)

        ' Delete all Rows in Grid
        Setup.FavSettings.Rows.Clear()

        Setup.FavSettings.Rows.Insert(0)
        For IP = 1 To Setup.FavSettings.Rows.Count - 1
            Setup.FavSettings.Rows.RemoveAt(0)
        Next IP

        ChDir(EsMyDocFolder)
        ' The favourites file is looked up only inside a folder named by SeriesName, under
        ' EsMyDocFolder.
        CMD = Dir(CFGFileData.Config.SeriesName, vbDirectory)  'read database folder name
        If CMD <> "" Then
            Call dbOpen()
            GoTo LOAD_TABLE
        Else

            ' If that folder is absent, grdCutConditionName is emptied and no favourites are
            ' loaded.
            CondSet.grdCutConditionName.Rows.Clear()
            CondSet.grdCutConditionName.Rows.Insert(0)

            For IP = 1 To CondSet.grdCutConditionName.Rows.Count - 1
                CondSet.grdCutConditionName.Rows.RemoveAt(0)
            Next IP

            ChDir(EsMyDocFolder)
            Exit Sub

        End If


LOAD_TABLE:

        FileName = CMD + "\" + "FavSettings.csv"

        FileName = Dir(FileName, vbNormal)

        ' If the file is not found, the grid keeps only its blank row.
        If FileName <> "" Then

            ChDir(CMD)

            ' The number taken here is kept in FavFileNum, which FavSettingsSave also uses.
            FavFileNum = FreeFile()

            ' Open Favorite setting File
            FileOpen(FavFileNum, FavSetFile, OpenMode.Input, , , )

            ' Line Input from File and Discard (Title of File)
            PData = LineInput(FavFileNum)
            On Error GoTo 0
            ' Read File until End of File
            Do While (Not EOF(FavFileNum))

                ' Line Input from File
                PData = LineInput(FavFileNum)

                'Seperate Input Data String into Individual Fields
                GetToken(PData, ",", Token, Count)

                ' Create new Row in Grid
                CurRow = Setup.FavSettings.Rows.Count - 1
                Setup.FavSettings.Rows.Insert(CurRow, "")

                For PCount = 0 To Mc - 1

                    ' Assign Token values to Grid Row
                    If Token(PCount) = "" Then Token(PCount) = "0"
                    If Token(PCount) = "True" Then Token(PCount) = "1"
                    If Token(PCount) = "False" Then Token(PCount) = "0"

                    Setup.FavSettings.Item(PCount, CurRow).Value = Token(PCount)

                Next PCount

            Loop

            ' Close File
            FileClose(FavFileNum)
        End If

        ChDir(EsMyDocFolder)


    End Sub

    Private Sub SetFavDafault()
        Dim RecData As Int64
        Dim i As Int16

        For i = 0 To 7
            Setup.FavSettings.Item(i, 0).Value = 0
        Next i
        For i = 8 To 15
            Setup.FavSettings.Item(i, 0).Value = 1
        Next i
        ' After the loop above, i is 16, so these defaults fill columns 16 to 24 of row 0. The
        ' grid needs at least 25 columns.
        Setup.FavSettings.Item(i, 0).Value = 0
        i = i + 1
        Setup.FavSettings.Item(i, 0).Value = 16711935
        i = i + 1
        Setup.FavSettings.Item(i, 0).Value = 0
        i = i + 1
        Setup.FavSettings.Item(i, 0).Value = 65535
        i = i + 1

        Setup.FavSettings.Item(i, 0).Value = 0              'PLOT_COMMENT_X_POS
        i = i + 1
        Setup.FavSettings.Item(i, 0).Value = 0              'PLOT_COMMENT_Y_POS
        i = i + 1
        Setup.FavSettings.Item(i, 0).Value = 0              'PLOT_CUTTIME
        i = i + 1
        Setup.FavSettings.Item(i, 0).Value = 100            'PLOT_COMMENT_SIZE
        i = i + 1
        Setup.FavSettings.Item(i, 0).Value = 50             'PLOT_CHARACTHER_SIZE

    End Sub


    Sub FavSettingsSave()

        ' DIM statement
        Dim PCount As Int16 ' Loop counter for Number of Columns
        Dim IP As Int16 ' Loop counter for Number of Rows
        Dim Mc As Int16 ' Number of Columns
        Dim JData As String ' File Output Data
        Dim FileName As String
        Dim NewGrid As DataGridView

        On Error GoTo FavSettingsSaveError

        NewGrid = Setup.FavSettings

        ' The save writes into the SeriesName folder and then returns to EsMyDocFolder.
        FileName = EsMyDocFolder + "\" + CFGFileData.Config.SeriesName
        ChDir(FileName)

        FileOpen(FavFileNum, FavSetFile, OpenMode.Output, , , )

        ' Write Title
        PrintLine(FavFileNum, FavSetTitle)

        On Error GoTo 0

        JData = ""
        ' Loop through Grid
        For PCount = 0 To Setup.FavSettings.Columns.Count - 1
            Setup.FavSettings.CurrentCell = Setup.FavSettings.Item(PCount, 0)

            If Setup.FavSettings.CurrentCell.Value Is Nothing Then
                Setup.FavSettings.CurrentCell.Value = 0
            End If

            JData = JData & Setup.FavSettings.CurrentCell.Value & ","

        Next PCount

        ' Write Grid Row to File

        PrintLine(FavFileNum, JData)

        ' Close Favorite setting File
        FileClose(FavFileNum)

        ChDir(EsMyDocFolder)

FavSettingsSaveError:

    End Sub
    Private Sub MtlSort(ByVal newID As Int16)

        Dim i As Int16
        Dim j As Int16
        Dim OldID As Int16
        Dim ID_Str As String
        Dim IPos As Int32

        ' Two rows means only the new entry and the blank row, so there is nothing to compare
        ' against.
        If CondSet.grdZAI.Rows.Count <= 2 Then Exit Sub

        ' Places the new entry, always the last data row, before the first existing row with a
        ' larger ID. For example, rows 1,3,5,4 plus the blank row: 4 - 5 < 0 at IPos 2, so 4 moves
        ' there, giving 1,3,4,5. If no ID is larger, the row stays at the end. Equal IDs are not
        ' moved past, so a duplicate sits after its match.
        For IPos = 0 To CondSet.grdZAI.Rows.Count - 3
            OldID = Val(CondSet.grdZAI(0, IPos).Value)
            If newID - OldID < 0 Then
                CondSet.grdZAI.Rows.Insert(IPos, "")
                For i = 0 To CondSet.grdZAI.Columns.Count - 1
                    ' After the insert, the new entry is still at Rows.Count - 2, because the grid
                    ' grew by one and the blank row stays last. Each cell is copied through a
                    ' String.
                    ID_Str = CondSet.grdZAI(i, CondSet.grdZAI.Rows.Count - 2).Value
                    CondSet.grdZAI(i, IPos).Value = ID_Str
                Next i
                ' Removes the original copy, leaving one row per entry.
                CondSet.grdZAI.Rows.RemoveAt(CondSet.grdZAI.Rows.Count - 2)
                Exit For
            End If
        Next IPos

    End Sub


    Private Sub TickSort(ByVal newID As Int16)

        Dim i As Int16
        Dim j As Int16
        Dim OldID As Int16
        Dim ID_Str As String
        Dim IPos As Int32

        If CondSet.grdATU.Rows.Count <= 2 Then Exit Sub

        ' Same placement rule as MtlSort, applied to grdATU.
        For IPos = 0 To CondSet.grdATU.Rows.Count - 3
            OldID = Val(CondSet.grdATU(0, IPos).Value)
            If newID - OldID < 0 Then
                CondSet.grdATU.Rows.Insert(IPos, "")
                For i = 0 To CondSet.grdATU.Columns.Count - 1
                    ID_Str = CondSet.grdATU(i, CondSet.grdATU.Rows.Count - 2).Value
                    CondSet.grdATU(i, IPos).Value = ID_Str
                Next i
                CondSet.grdATU.Rows.RemoveAt(CondSet.grdATU.Rows.Count - 2)
                Exit For
            End If
        Next IPos

    End Sub

    Private Sub CutSort(ByVal newID As Int16)

        Dim i As Int16
        Dim j As Int16
        Dim OldID As Int16
        Dim ID_Str As String
        Dim IPos As Int32

        If CondSet.grdPEN.Rows.Count <= 2 Then Exit Sub

        ' Same placement rule as MtlSort, applied to grdPEN.
        For IPos = 0 To CondSet.grdPEN.Rows.Count - 3
            OldID = Val(CondSet.grdPEN(0, IPos).Value)
            If newID - OldID < 0 Then
                CondSet.grdPEN.Rows.Insert(IPos, "")
                For i = 0 To CondSet.grdPEN.Columns.Count - 1
                    ID_Str = CondSet.grdPEN(i, CondSet.grdPEN.Rows.Count - 2).Value
                    CondSet.grdPEN(i, IPos).Value = ID_Str
                Next i
                CondSet.grdPEN.Rows.RemoveAt(CondSet.grdPEN.Rows.Count - 2)
                Exit For
            End If
        Next IPos

    End Sub
    Sub CallMsg(ByVal MsgCode As Int32)
        Dim i As Int16
        Dim Str As String

        ' The resource name is "str" plus MsgCode + 1205. For example, MsgCode 3 reads "str1208".
        ' i is Int16, so a sum above 32767 overflows.
        i = MsgCode + 1205

        Str = My.Resources.ResourceManager.GetString("str" & i)
        MsgBox(Str)
    End Sub

    Sub PenUpSet()
        ' The pen-up command is sent only while EfHeizukeiStart is True. Otherwise nothing is
        ' sent.
        If EfHeizukeiStart = True Then
            PlotCtrl(CFGFileData.Command.PENUP)
        End If
    End Sub

End Module
