' Migrates an older database of five CSV files (Materials, Thickness, MyPens, Conditions and
' MyCondSet) into the per-user CAMLINK2 settings folder under My Documents. Where a destination
' file already exists, the migrated rows are merged into it. On load, the form makes sure it runs
' alone, picks a UI culture, has SubRoutine read the MGTool.CFG settings, and fills the plotter
' list from the SeriesName entries in the install's .cfg files. The OK handler then runs four
' migrations in a fixed order. MigrationMyPens sets NumCL2MyPens, which MigrationConditions reads;
' MigrationConditions sets NumCL2CONDNO, which the last two migrations add to their numbers. Every
' FileOpen uses VB file number 1, so two reads must never overlap.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO.Directory
Public Class MigTool_frm
    '*** Phase:3.Ver4.00 ***
    Public EsMyDocFolder As String
    ''' <summary>
    ''' Set during Load to the CAMLINK2 folder path with cfx appended directly, giving a path like
    ''' Documents\CAMLINK2\cfx.
    ''' </summary>
    Public EsMyDocPlotterFolder As String

    ''' <summary>
    ''' Offset that MigrationConditions adds to migrated HoleColorNo values. MigrationMyPens sets it
    ''' to the number of data rows the destination MyPens.csv already held, or to 1 when it creates
    ''' that file. This is the same offset it adds to every migrated pen number, so colour
    ''' references keep pointing at the same pens.
    ''' </summary>
    Public NumCL2MyPens As Short
    ''' <summary>
    ''' Highest condition No. found in the destination OutputConditionNameData.csv before migration,
    ''' or 0 when that file is absent. MigrationConditions sets it. It is then added to the numbers
    ''' of rows appended to existing Conditions, OutputConditionNameData and MyCondSet files, so the
    ''' appended rows follow the existing ones.
    ''' </summary>
    Public NumCL2CONDNO As Short

    ''---Ver5.00
    Private MYSETTING_FOLDER_NAME As String = "CAMLINK2\"   ''---Upd V5.20 3.40 @@@
    ''' <summary>
    ''' Subfolder of SubRoutine.InstallFolder whose .cfg files CheckCFGFileSeriesName scans for
    ''' plotter series names.
    ''' </summary>
    Public MACHINE_CFG_FOLDER_NAME As String = "MachineCFGFile"       ''---Upd V5.20 3.40 @@@
    ''' <summary>
    ''' Written as the first data row of a newly created MyPens.csv. Because this default pen takes
    ''' No. 1, pens migrated into a new file are numbered from 2.
    ''' </summary>
    Public MYPENS_DEF_CFG_NAME As String = "1,TestBlade,0,0,0,0,0,0"
    ''---CAMLINK2のMaxテキスト数
    Public Const MAXNAMETEXT As Short = 100

    ''' <summary>
    ''' Stops at once if another copy of this program, or a process named Camlink or CAMLINK2, is
    ''' running. Otherwise it sets the resource culture (Japanese only for a ja-JP system culture,
    ''' English otherwise), labels and centres the form, then loads the MGTool.CFG settings and the
    ''' plotter list. When MGTool.CFG is missing from the install's MigrationTool folder, it shows a
    ''' message and asks the application to exit instead of loading settings.
    ''' </summary>
    Private Sub MigTool_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ''*** コマンドラインのオプション指定を得る
        Command()

        ''---2重起動を回避する
        '===ver2.53==================================
        ' ''' プロセス数が1より多いときは終了する (２重起動を回避するため）
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName).Length > 1 Then End
        '============================================

        'ロケールの設定：日本語
        If System.Globalization.CultureInfo.CurrentCulture.Name.ToString = "ja-JP" Then
            'カルチャの設定：日本語
            My.Resources.Culture = System.Globalization.CultureInfo.GetCultureInfo("ja-JP")
        Else
            'カルチャの設定：英語
            My.Resources.Culture = System.Globalization.CultureInfo.GetCultureInfo("en-US")
            '地域情報
            System.Globalization.CultureInfo.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        End If

        '===Ver5.00=====================
        If System.Linq.Enumerable.Count(System.Diagnostics.Process.GetProcessesByName("Camlink")) > 0 Then

            ' End terminates the whole program right after the message, before any setting is read
            ' or any file touched.
            MsgBox(My.Resources.str0204)
            End
        End If
        ' Checked after Camlink, so when both are running only the Camlink message appears.
        If System.Linq.Enumerable.Count(System.Diagnostics.Process.GetProcessesByName("CAMLINK2")) > 0 Then

            MsgBox(My.Resources.str0206)
            End
        End If
        '================================

        Dim Extension As String
        ' Appended directly to the CAMLINK2 folder path below to form EsMyDocPlotterFolder.
        Extension = "cfx"

        SubRoutine.AplName = My.Resources.str0100
        Me.Text = My.Resources.str0100
        CL_DBFolder_Label.Text = My.Resources.str0101
        DBFolder_Label.Text = My.Resources.str0102
        PlotterName_Label.Text = My.Resources.str0103
        OK_Button.Text = My.Resources.str0104
        End_Button.Text = My.Resources.str0105

        ''---画面の表示中央位置をDesktop画面中央に変更
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)

        ''---パスを取得する
        Dim EsMyDocFolder As String
        ' The WScript.Shell COM object resolves the user's My Documents path. Each migration
        ' method repeats the same lookup when it builds a destination path.
        EsMyDocFolder = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments")
        EsMyDocFolder = EsMyDocFolder + "\" + MYSETTING_FOLDER_NAME
        ' The local variable shadows the field, so Me. is needed to store the path that still ends
        ' in CAMLINK2\ before cfx is appended to the local copy.
        Me.EsMyDocFolder = EsMyDocFolder
        EsMyDocFolder = EsMyDocFolder + Extension

        EsMyDocPlotterFolder = EsMyDocFolder
        VB.Dir(EsMyDocPlotterFolder, FileAttribute.Directory)

        Dim kk As Integer

        ''***** 移行元のファイルが無い時は終了する
        If VB.Dir(SubRoutine.InstallFolder + "\MigrationTool" + "\MGTool.CFG", FileAttribute.Directory) = "" Then
            MessageBox.Show(My.Resources.str0200, kk.ToString, MessageBoxButtons.OK)
            System.Windows.Forms.Application.Exit()
        Else
            ''*** INIファイルの読み込み
            SubRoutine.StartFlag = True
            ' StartFlag is True only while the settings are initialized and read and the plotter
            ' list is filled. The migration methods later take every column count and header line
            ' from SubRoutine.CFGFileData.Setting, so migration depends on this step having run.
            SubRoutine.InitializeCFGFileData()
            SubRoutine.CFGFileRead()
            ' Fills PlotterName_ComboBox. OK_Button_Click refuses to migrate while no item is
            ' selected.
            CheckCFGFileSeriesName()
            SubRoutine.StartFlag = False
        End If
    End Sub


    '-------------------------------------------------------------------------------
    ' 機能      : DBフォルダボタン イベントの処理
    ' 返り値    : なし
    ' 機能説明  : ダイアログボックスからフォルダを指定
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Sub DBFolder_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBFolder_Button.Click

        ' Using disposes the dialog on every exit path, including the early Exit Sub returns
        ' inside the block.
        Using FBD As New FolderBrowserDialog
            FBD.Description = My.Resources.str0201
            If FBD.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            ' The path is shown before the checks so that any failed check can clear it again. The
            ' text box keeps a folder only when all five CSV files are present in it.
            DBFolder_Text.Text = FBD.SelectedPath

            '1.Materials.csv
            If VB.Dir(FBD.SelectedPath + "\Materials.csv", FileAttribute.Directory) = "" Then
                MsgBox(My.Resources.str0203)
                DBFolder_Text.Text = ""
                Exit Sub
            End If

            '2.Thickness.csv
            If VB.Dir(FBD.SelectedPath + "\Thickness.csv", FileAttribute.Directory) = "" Then
                MsgBox(My.Resources.str0203)
                DBFolder_Text.Text = ""
                Exit Sub
            End If

            '3.MyPens.csv
            If VB.Dir(FBD.SelectedPath + "\MyPens.csv", FileAttribute.Directory) = "" Then
                MsgBox(My.Resources.str0203)
                DBFolder_Text.Text = ""
                Exit Sub
            End If

            '4.Conditions.csv
            If VB.Dir(FBD.SelectedPath + "\Conditions.csv", FileAttribute.Directory) = "" Then
                MsgBox(My.Resources.str0203)
                DBFolder_Text.Text = ""
                Exit Sub
            End If

            '5.MyCondSet.csv
            If VB.Dir(FBD.SelectedPath + "\MyCondSet.csv", FileAttribute.Directory) = "" Then
                MsgBox(My.Resources.str0203)
                DBFolder_Text.Text = ""
                Exit Sub
            End If


        End Using
    End Sub

    ''' <summary>
    ''' Fills PlotterName_ComboBox with the distinct SeriesName values from the Config section of
    ''' each .cfg file in the install's MachineCFGFile folder. It skips the value CFX and then
    ''' selects the first entry.
    ''' </summary>
    Private Sub CheckCFGFileSeriesName()

        Dim num As Integer
        Dim MyRet As String
        Dim MyString As String
        Dim MyCfgPath As String

        ' With the folder name as defined, the path does not end in a backslash. The trim that
        ' follows still keeps the later MyCfgPath + "\" + file join from doubling one if it did.
        MyCfgPath = SubRoutine.InstallFolder + "\" + MACHINE_CFG_FOLDER_NAME
        ''***** MachinecfgFileフォルダ移動
        If VB.Right(MyCfgPath, 1) = "\" Then
            MyCfgPath = VB.Left(MyCfgPath, Len(MyCfgPath) - 1)
        End If
        ' ChDir makes the relative pattern *.cfg below refer to this folder. The process-wide
        ' current directory stays changed after the method returns.
        VB.ChDir(MyCfgPath)

        num = 0
        PlotterName_ComboBox.Items.Clear()

        ' Dir with a pattern returns the first match, and each later argument-less Dir() call
        ' returns the next one, ending with "". Any Dir call with arguments made inside the loop
        ' would restart that enumeration.
        MyString = VB.Dir("*.cfg", FileAttribute.Normal)

        ' With no .cfg files the combo box stays empty, and OK then refuses to migrate.
        If MyString = "" Then
            MsgBox(My.Resources.str0202)
            Exit Sub
        End If

        ' With Sorted set, every Add lands in alphabetical order. For example, series B then A
        ' added in that order end up listed as A, B, so index 0 after the loop is the
        ' alphabetically first name.
        PlotterName_ComboBox.Sorted = True
        Do
            ' Reads the SeriesName key of the Config section of the current file into MyRet, which
            ' the next test compares before adding.
            SubRoutine.INICFGReadWrapper(MyCfgPath + "\" + MyString, "Config", "SeriesName", MyRet)
            ' Contains keeps one entry per series even when several .cfg files carry the same
            ' SeriesName.
            If PlotterName_ComboBox.Items.Contains(MyRet) = False And MyRet <> "CFX" Then
                PlotterName_ComboBox.Items.Add(MyRet)
            End If
            num += 1
            MyString = Dir()
        Loop While MyString <> ""
        'SortedをTrueに変更し、並び替え順のソートを不要にする

        ' Show first item added.
        If PlotterName_ComboBox.Items.Count > 0 Then
            Me.PlotterName_ComboBox.SelectedIndex = 0
        End If


    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : OKボタン イベントの処理
    ' 返り値    : なし
    ' 機能説明  : カット条件を移行する
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Sub OK_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_Button.Click

        '1.Materials.csv
        If VB.Dir(DBFolder_Text.Text + "\Materials.csv", FileAttribute.Directory) = "" Then
            ' The five checks repeat the folder-button checks against whatever DBFolder_Text holds
            ' at click time. Any missing file stops the click before anything is written.
            MsgBox(My.Resources.str0203)
            Exit Sub
        End If

        '2.Thickness.csv
        If VB.Dir(DBFolder_Text.Text + "\Thickness.csv", FileAttribute.Directory) = "" Then
            MsgBox(My.Resources.str0203)
            Exit Sub
        End If

        '3.MyPens.csv
        If VB.Dir(DBFolder_Text.Text + "\MyPens.csv", FileAttribute.Directory) = "" Then
            MsgBox(My.Resources.str0203)
            Exit Sub
        End If

        '4.Conditions.csv
        If VB.Dir(DBFolder_Text.Text + "\Conditions.csv", FileAttribute.Directory) = "" Then
            MsgBox(My.Resources.str0203)
            Exit Sub
        End If

        '5.MyCondSet.csv
        If VB.Dir(DBFolder_Text.Text + "\MyCondSet.csv", FileAttribute.Directory) = "" Then
            MsgBox(My.Resources.str0203)
            Exit Sub
        End If

        ' SelectedItem names the plotter subfolder used by three of the four migrations, so
        ' nothing is migrated without a selection.
        If PlotterName_ComboBox.SelectedItem Is Nothing Then
            MsgBox(My.Resources.str0202)
            Exit Sub
        End If

        ' The order is required. MigrationMyPens sets NumCL2MyPens before MigrationConditions
        ' reads it. MigrationConditions reads NumCL2CONDNO from OutputConditionNameData.csv before
        ' MigrationOutputConditionName rewrites that file. MigrationOutputConditionName and
        ' MigrationMyCondSet both add NumCL2CONDNO afterwards.
        MigrationMyPens()
        MigrationConditions()
        MigrationOutputConditionName()
        MigrationMyCondSet()

        '移行が正常終了した旨のメッセージを表示する
        MsgBox(My.Resources.str0205)

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : 終了ボタン イベントの処理
    ' 返り値    : なし
    ' 機能説明  : フォームを閉じる
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Sub End_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles End_Button.Click

        ''***** 終了 ****
        Close()

    End Sub

    '--------------------------------------------------
    '機能:MyPens.csvを移行する
    '返り値:なし
    '機能説明: 
    '    ・MyPens.csvを読み込み、MyPens移行用の配列(TempStr)に格納する
    '    ・移行先のMyPens.csvを読み込み、MyPens(MigStr)に格納する
    '    ・移行先のMyPens.csvが存在しない場合、初期ファイルから複写
    '    ・MyPens(MigStr)にMyPens(TempStr)の内容をコピーして書き込む
    '    
    '引き数:なし
    '備考:なし
    '---------------------------------------------------
    Private Sub MigrationMyPens()
        Dim MyString As String
        Dim i, t As Short
        Dim PenColNum_Old As Short  '旧CAM1プロファイルの項目数
        Dim PenColNum_New As Short  '新CAM1プロファイルの項目数
        Dim s As Short

        ' Each array's bound is a last index, so TempStr and MigStr hold one element more than the
        ' column count. They receive each line's tokens from GetToken.
        Dim TempStr(SubRoutine.CFGFileData.Setting.PenColNum_Old) As String
        Dim MigStr(SubRoutine.CFGFileData.Setting.PenColNum_New) As String

        Dim CsvLineVal As Short
        Dim CsvLineVal_Mig As Short
        Dim PenMigFlag As Boolean
        Dim NewLine As String

        PenColNum_Old = SubRoutine.CFGFileData.Setting.PenColNum_Old
        PenColNum_New = SubRoutine.CFGFileData.Setting.PenColNum_New

        '区切りで文字列を取得する
        CsvLineVal = CalcCsvRowCount(DBFolder_Text.Text + "\" + "MyPens.csv")
        ' Laid out columns by rows: S_Temp(c, r) is column c of data row r. A header-only file
        ' gives a row count of 0, an upper bound of -1 and an empty array, so every row loop below
        ' is skipped.
        Dim S_Temp(PenColNum_Old - 1, CsvLineVal - 1) As String

        FileOpen(1, DBFolder_Text.Text + "\" + "MyPens.csv", OpenMode.Input)
        ' Each reader in this class skips exactly one header line, as CalcCsvRowCount does. That
        ' keeps the row count equal to the number of lines the loop reads into the array.
        MyString = LineInput(1) 'タイトル行を読み飛ばす
        t = 0
        On Error GoTo 0

        ''----ファイルの内容を定義変数に複写する
        Do Until EOF(1)
            MyString = LineInput(1) '文字列をファイルから読み込む
            SubRoutine.GetToken(MyString, ",", TempStr, 0)

            For i = 0 To PenColNum_Old - 1
                ' Only the first PenColNum_Old tokens of a line are kept; any extra tokens are
                ' dropped.
                S_Temp(i, t) = TempStr(i)
            Next i

            t = t + 1
        Loop

        FileClose(1)

        PenMigFlag = True '書き込み方法の制御フラグ（True:既存データに複写 False:全データ新規作成）

        'ﾌｧｲﾙパスの設定
        Dim FilePath As String
        FilePath = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments")
        ' MyPens.csv sits directly in the CAMLINK2 folder rather than in a plotter subfolder, so
        ' one pen list serves every plotter.
        FilePath = FilePath & "\" & MYSETTING_FOLDER_NAME & "\" & "MyPens.csv"

        ''区切りで文字列を取得する
        If VB.Dir(FilePath, FileAttribute.Directory) = "" Then
            PenMigFlag = False '全データ新規作成のフラグをON
            ' The 1 stands for the default TestBlade row that will start the new file. It becomes
            ' both the pen-number offset and, through NumCL2MyPens, the HoleColorNo offset.
            CsvLineVal_Mig = 1 'MyPens.csvのタイトル行のみ更新する場合は１をセットする
        Else
            CsvLineVal_Mig = CalcCsvRowCount(FilePath) '既存のMyPens.csvのデータ行数をセットする
        End If

        '区切りで文字列を取得する
        Dim S_Mig(PenColNum_New - 1, CsvLineVal_Mig - 1) As String

        If PenMigFlag = True Then '既存データに複写する場合

            ' The existing destination rows are read fully into S_Mig before the file is reopened
            ' for Output below. Opening for Output empties the file, so this order is what
            ' preserves them.
            FileOpen(1, FilePath, OpenMode.Input)
            MyString = LineInput(1) 'タイトル行を読み飛ばす
            t = 0
            On Error GoTo 0

            ''----ファイルの内容を定義変数に複写する
            Do Until EOF(1)
                MyString = LineInput(1) '文字列をファイルから読み込む
                SubRoutine.GetToken(MyString, ",", MigStr, 0)

                For i = 0 To PenColNum_New - 1
                    S_Mig(i, t) = MigStr(i)
                Next i

                t = t + 1
            Loop

            FileClose(1)
        End If

        Dim OldFilePath As String
        Dim MigFilePath As String
        Dim Line_Val As String
        Dim Line_Mig As String
        Dim Dup_Cnt As Short    ''重複した場合のカウント
        Dim NewPenName As String    ''新しいペン名
        Dim DupPenName As String    ''重複した場合用のペン名

        OldFilePath = SubRoutine.InstallFolder + "\DataBase\MyPens.csv"
        MigFilePath = FilePath

        '移行先のMyPens.csvが存在しない場合、初期ファイルから複写
        If VB.Dir(MigFilePath, FileAttribute.Normal) = "" Then
            ' FileCopy creates the file from the install's DataBase template. The Output open
            ' right after it truncates the copy, so the file ends up holding only the header and
            ' the rows printed here.
            FileCopy(OldFilePath, MigFilePath)
            FileOpen(1, MigFilePath, OpenMode.Output)

            ' A new file gets the new-format header, then the default pen as No. 1, then the
            ' migrated pens.
            PrintLine(1, SubRoutine.CFGFileData.Setting.PenTitle_New)
            PrintLine(1, MYPENS_DEF_CFG_NAME)

            i = 0
            For i = 0 To CsvLineVal - 1

                NewLine = ""

                ' Adds 1 because the default pen holds No. 1, so old pens 1, 2, 3 become 2, 3, 4.
                ' CDbl throws on a No. field that is not numeric.
                NewLine = CDbl(S_Temp(0, i)) + 1        ''No.を+1する

                NewLine = NewLine & "," & S_Temp(1, i)  ''Penname
                NewLine = NewLine & "," & S_Temp(2, i)  ''Weight
                NewLine = NewLine & "," & S_Temp(3, i)  ''R
                NewLine = NewLine & "," & S_Temp(4, i)  ''G
                NewLine = NewLine & "," & S_Temp(5, i)  ''B
                NewLine = NewLine & "," & "0"             ''移行元には無いが、新しく追加されるパラメータ
                NewLine = NewLine & "," & "0"             ''移行元には無いが、新しく追加されるパラメータ
                PrintLine(1, NewLine)

            Next
            FileClose(1)

        Else

            ' Rewrites the whole file: the header, then every existing row unchanged, then the
            ' migrated rows appended after them.
            FileOpen(1, MigFilePath, OpenMode.Output)
            PrintLine(1, SubRoutine.CFGFileData.Setting.PenTitle_New)

            ''移行先MyPensと結合する

            '●移行先の件数を取る
            '●移行元の番号へ移行先の件数を加算する

            '見出しデータを作成してから書き込む
            For i = 0 To CsvLineVal_Mig - 1

                ' Each existing row is rebuilt by joining its first PenColNum_New stored columns
                ' with commas.
                Line_Mig = ""

                For s = 0 To SubRoutine.CFGFileData.Setting.PenColNum_New - 1
                    Line_Val = S_Mig(s, i)

                    If Line_Mig = "" Then
                        Line_Mig = Line_Val
                    Else
                        Line_Mig = Line_Mig + "," + Line_Val

                    End If
                Next s

                PrintLine(1, Line_Mig)
            Next

            '見出しデータを作成してから書き込む
            For i = 0 To CsvLineVal - 1

                NewLine = ""

                ' Migrated numbers follow the existing rows. For example, with 5 existing rows,
                ' old pen 1 becomes 6 and old pen 2 becomes 7.
                NewLine = CDbl(S_Temp(0, i)) + CsvLineVal_Mig     ''No.に移行先のIDの件数を加算する
                Dup_Cnt = 0     ''初期化
                DupPenName = ""

                ''------同一PenNameがあれば、名前を変える
                For s = 0 To CsvLineVal_Mig - 1
                    ' Looks for the source name plus the current suffix. On a hit, it raises the
                    ' suffix and sets s to -1 so that Next restarts the scan at 0. Example:
                    ' existing names Red and Red-1 with source Red. The scan finds Red (suffix
                    ' -1), restarts, finds Red-1 (suffix -2), restarts, and finds no Red-2, giving
                    ' Red-2. Only names already in the destination file are compared.
                    If S_Mig(1, s) = S_Temp(1, i) + DupPenName Then

                        Dup_Cnt = Dup_Cnt + 1
                        DupPenName = "-" + CStr(Dup_Cnt)

                        s = -1
                    End If

                Next

                If Dup_Cnt > 0 Then ''重複があった場合、ペン名を書き換える
                    NewPenName = S_Temp(1, i) + "-" + CStr(Dup_Cnt)
                Else
                    NewPenName = S_Temp(1, i)
                End If

                NewLine = NewLine & "," & NewPenName                 ''Penname = FullName
                NewLine = NewLine & "," & S_Temp(2, i)  ''Weight
                NewLine = NewLine & "," & S_Temp(3, i)  ''R
                NewLine = NewLine & "," & S_Temp(4, i)  ''G
                NewLine = NewLine & "," & S_Temp(5, i)  ''B
                NewLine = NewLine & "," & "0"             ''移行元には無いが、新しく追加されるパラメータ
                NewLine = NewLine & "," & "0"             ''移行元には無いが、新しく追加されるパラメータ
                PrintLine(1, NewLine)

            Next
            FileClose(1)

        End If

        ' Published for MigrationConditions. The value is the destination row count, or 1 for a
        ' new file, which equals the offset just added to every migrated pen number.
        NumCL2MyPens = CsvLineVal_Mig

        Exit Sub
    End Sub

    '--------------------------------------------------
    '機能:Condition.csvを移行する
    '返り値:なし
    '機能説明: 
    '    ・Condition.csvを読み込み、Condition移行用の配列(TempStr)に格納する
    '    ・移行先のCondition.csvを読み込み、Condition(MigStr)に格納する
    '    ・移行先のCondition.csvが存在しない場合、初期ファイルから複写
    '    ・Condition(MigStr)にCondition(TempStr)の内容をコピーして書き込む
    '    
    '引き数:
    '備考:
    '---------------------------------------------------
    Private Sub MigrationConditions()

        Dim MyString As String
        Dim i, t As Short
        Dim JokenColNum_Old As Short  '旧CAM1プロファイルの項目数
        Dim JokenColNum_New As Short  '新CAM1プロファイルの項目数
        Dim s As Short
        Dim TempStr(SubRoutine.CFGFileData.Setting.JokenColNum_Old) As String
        Dim MigStr(SubRoutine.CFGFileData.Setting.JokenColNum_New) As String

        Dim CsvLineVal As Short
        Dim CsvLineVal_Mig As Short
        Dim JokenMigFlag As Boolean
        Dim NewLine As String


        JokenColNum_Old = SubRoutine.CFGFileData.Setting.JokenColNum_Old
        JokenColNum_New = SubRoutine.CFGFileData.Setting.JokenColNum_New

        '区切りで文字列を取得する
        CsvLineVal = CalcCsvRowCount(DBFolder_Text.Text + "\" + "Conditions.csv")
        ' Same layout as in MigrationMyPens: S_Temp(c, r) holds column c of row r of the source
        ' Conditions.csv.
        Dim S_Temp(JokenColNum_Old - 1, CsvLineVal - 1) As String

        FileOpen(1, DBFolder_Text.Text + "\" + "Conditions.csv", OpenMode.Input)
        MyString = LineInput(1) 'タイトル行を読み飛ばす
        t = 0
        On Error GoTo 0

        ''----ファイルの内容を定義変数に複写する
        Do Until EOF(1)
            MyString = LineInput(1) '文字列をファイルから読み込む
            SubRoutine.GetToken(MyString, ",", TempStr, 0)

            For i = 0 To JokenColNum_Old - 1
                S_Temp(i, t) = TempStr(i)
            Next i

            t = t + 1
        Loop

        FileClose(1)

        JokenMigFlag = True '書き込み方法の制御フラグ（True:既存データに複写 False:全データ新規作成）

        'ﾌｧｲﾙパスの設定
        Dim FilePath As String
        FilePath = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments")
        ' Conditions.csv is kept per plotter, under CAMLINK2\ followed by the selected SeriesName.
        ' With Option Strict Off, the object SelectedItem is converted to a string for this
        ' concatenation.
        FilePath = FilePath + "\" + MYSETTING_FOLDER_NAME + PlotterName_ComboBox.SelectedItem + "\" + "Conditions.csv"

        ''区切りで文字列を取得する
        If VB.Dir(FilePath, FileAttribute.Directory) = "" Then
            JokenMigFlag = False '全データ新規作成のフラグをON
            CsvLineVal_Mig = 1 'Conditons.csvのタイトル行のみ更新する場合は１をセットする
        Else
            CsvLineVal_Mig = CalcCsvRowCount(FilePath)   '既存のCondition.csvのデータ行数をセットする
        End If

        '区切りで文字列を取得する
        Dim S_Mig(JokenColNum_New - 1, CsvLineVal_Mig - 1) As String

        If JokenMigFlag = True Then '既存データに複写する場合

            FileOpen(1, FilePath, OpenMode.Input)
            MyString = LineInput(1) 'タイトル行を読み飛ばす
            t = 0
            On Error GoTo 0

            ''----ファイルの内容を定義変数に複写する
            Do Until EOF(1)
                MyString = LineInput(1) '文字列をファイルから読み込む
                SubRoutine.GetToken(MyString, ",", MigStr, 0)

                For i = 0 To JokenColNum_New - 1
                    S_Mig(i, t) = MigStr(i)
                Next i

                t = t + 1
            Loop

            FileClose(1)
        End If

        ' Read here, before MigrationOutputConditionName rewrites OutputConditionNameData.csv, so
        ' the value is the highest pre-existing number. It is computed in both branches and later
        ' read by the two migrations that follow.
        NumCL2CONDNO = GetCL2MaxCONDNO()

        Dim OldFilePath As String
        Dim MigFilePath As String
        Dim Line_Val As String
        Dim Line_Mig As String
        Dim Dir As String

        OldFilePath = SubRoutine.InstallFolder + "\DataBase\Conditions.csv"
        MigFilePath = FilePath

        '移行先のConditions.csvが存在しない場合、初期ファイルから複写
        If VB.Dir(MigFilePath, FileAttribute.Normal) = "" Then
            Dir = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments") + "\" + MYSETTING_FOLDER_NAME + PlotterName_ComboBox.SelectedItem
            ' The plotter subfolder may not exist yet for a plotter that has never been used, so
            ' it is created before the template copy.
            If System.IO.Directory.Exists(Dir) = False Then
                MkDir(Dir)
            End If


            ' As in MigrationMyPens, the template copy is truncated by the Output open, leaving
            ' only the lines printed below.
            FileCopy(OldFilePath, MigFilePath)
            FileOpen(1, MigFilePath, OpenMode.Output)

            PrintLine(1, SubRoutine.CFGFileData.Setting.JokenTitle_New)

            i = 0
            For i = 0 To CsvLineVal - 1

                NewLine = ""

                ' A new file keeps the source condition numbers unchanged. Only the append branch
                ' below shifts them by NumCL2CONDNO.
                NewLine = S_Temp(0, i)              ''No.は同一のものをセット
                NewLine = NewLine & "," & "1"       ''Active
                NewLine = NewLine & "," & S_Temp(3, i)  ''MaterialNo
                ' Shifted by NumCL2MyPens so the colour number still points at the same pen after
                ' the pens were renumbered. For example, with 4 existing pens, HoleColorNo 2
                ' becomes 6, matching old pen 2's new No. 6.
                NewLine = NewLine & "," & CDbl(S_Temp(4, i)) + NumCL2MyPens                'HoleColorNo
                ' Source columns are reordered into the new layout: 0, then a constant 1, then 3,
                ' 4, 1, 6, 5 and 2. Three zeros follow, and source columns past 6 are not carried.
                NewLine = NewLine & "," & S_Temp(1, i)  'Model
                NewLine = NewLine & "," & S_Temp(6, i)  'Option 
                ' The speed is multiplied by 10, so 12 becomes 120. CDbl throws if the field is
                ' not numeric.
                NewLine = NewLine & "," & CDbl(S_Temp(5, i)) * 10    '移行元は[cm/min]、現行は[mm/s]
                NewLine = NewLine & "," & S_Temp(2, i)   ''Note
                NewLine = NewLine & "," & "0"       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & "0"       ''New 
                NewLine = NewLine & "," & "0"       ''New 
                NewLine = NewLine & String.Concat(Enumerable.Repeat(",0", JokenColNum_New - JokenColNum))  ''New: the fields the new title has beyond these
                PrintLine(1, NewLine)

            Next
            FileClose(1)

        Else

            FileOpen(1, MigFilePath, OpenMode.Output)
            PrintLine(1, SubRoutine.CFGFileData.Setting.JokenTitle_New)

            ''移行先Conditionsと結合する

            '既存データを書き込む
            For i = 0 To CsvLineVal_Mig - 1

                ' Existing rows are written back first, rebuilt by joining their first
                ' JokenColNum_New columns with commas.
                Line_Mig = ""

                For s = 0 To SubRoutine.CFGFileData.Setting.JokenColNum_New - 1
                    Line_Val = S_Mig(s, i)

                    If Line_Mig = "" Then
                        Line_Mig = Line_Val
                    Else
                        Line_Mig = Line_Mig + "," + Line_Val

                    End If
                Next s

                PrintLine(1, Line_Mig)
            Next

            For i = 0 To CsvLineVal - 1

                NewLine = ""

                ' Under Option Strict Off, String + Short adds numerically. With NumCL2CONDNO 12,
                ' source No. 3 becomes 15, which is then written as text.
                NewLine = S_Temp(0, i) + NumCL2CONDNO

                NewLine = NewLine & "," & "1"       ''Active
                NewLine = NewLine & "," & S_Temp(3, i)  ''MaterialNo
                NewLine = NewLine & "," & CDbl(S_Temp(4, i)) + NumCL2MyPens                'HoleColorNo
                NewLine = NewLine & "," & S_Temp(1, i)  'Model
                NewLine = NewLine & "," & S_Temp(6, i)  'Option 
                NewLine = NewLine & "," & CDbl(S_Temp(5, i)) * 10    '移行元は[cm/min]、現行は[mm/s]
                NewLine = NewLine & "," & S_Temp(2, i)   ''Note
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & String.Concat(Enumerable.Repeat(",0", JokenColNum_New - JokenColNum))  ''New: the fields the new title has beyond these
                PrintLine(1, NewLine)

            Next
            FileClose(1)

        End If

        Exit Sub
    End Sub

    '--------------------------------------------------
    '機能:OutputConditionName.csvを移行する
    '返り値:なし
    '機能説明: 
    '    ・Condition.csvからファイル名を作成する．
    '    ・MyCondSet.csvの内容を基に、OutputConditionName.csvを更新する
    '    ・OutputConditionName.csvが存在しない場合、MyCondSet.csvの内容を記載する
    '引き数:
    '備考:
    '---------------------------------------------------
    Private Sub MigrationOutputConditionName()

        Dim MyString As String
        Dim i, t As Short
        Dim MtlColNum_Old As Short  '旧CAM1プロファイルの項目数
        Dim TicColNum_Old As Short  '旧CAM1プロファイルの項目数
        Dim CondSetColNum_Old As Short  '旧CAM1プロファイルの項目数
        Dim OutputNameColNum_New As Short  '新CAM1プロファイルの項目数
        Dim s As Short
        Dim CL2CondName As String

        Dim TempMtlStr_old(SubRoutine.CFGFileData.Setting.MtlColNum_Old) As String   'Materials.csv用
        Dim TempTicStr_old(SubRoutine.CFGFileData.Setting.TicColNum_Old) As String   'Thickness.csv用
        ' TempStr is sized for MyCondSet.csv rows, because MyCondSet.csv is the source this method
        ' turns into condition names.
        Dim TempStr(SubRoutine.CFGFileData.Setting.CondSetColNum_Old) As String    'Condition用
        Dim MigStr(SubRoutine.CFGFileData.Setting.OutputNameColNum_New) As String

        Dim CsvLineVal As Short
        Dim CsvLineVal_Mig As Short
        Dim OutputNameMigFlag As Boolean
        Dim NewLine As String

        MtlColNum_Old = SubRoutine.CFGFileData.Setting.MtlColNum_Old
        TicColNum_Old = SubRoutine.CFGFileData.Setting.TicColNum_Old
        CondSetColNum_Old = SubRoutine.CFGFileData.Setting.CondSetColNum_Old
        OutputNameColNum_New = SubRoutine.CFGFileData.Setting.OutputNameColNum_New

        '区切りで文字列を取得する
        CsvLineVal = CalcCsvRowCount(DBFolder_Text.Text + "\" + "MyCondSet.csv")
        ' In each source row, column 0 is looked up in Materials.csv, column 1 in Thickness.csv,
        ' and column 2 supplies the condition No.
        Dim S_Temp(CondSetColNum_Old - 1, CsvLineVal - 1) As String
        ' Holds one finished "No,Name" line per source row, plus one spare slot, until the
        ' destination file is written.
        Dim Temp_CL2CondVal(CsvLineVal) As String

        FileOpen(1, DBFolder_Text.Text + "\" + "MyCondSet.csv", OpenMode.Input)
        MyString = LineInput(1) 'タイトル行を読み飛ばす
        t = 0
        On Error GoTo 0

        ''----ファイルの内容を定義変数に複写する
        Do Until EOF(1)
            MyString = LineInput(1) '文字列をファイルから読み込む
            SubRoutine.GetToken(MyString, ",", TempStr, 0)

            For i = 0 To CondSetColNum_Old - 1
                S_Temp(i, t) = TempStr(i)
            Next i

            t = t + 1
        Loop

        FileClose(1)

        OutputNameMigFlag = True    '書き込み方法の制御フラグ（True:既存データに複写 False:全データ新規作成）

        'ﾌｧｲﾙパスの設定
        Dim FilePath As String
        FilePath = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments")
        ' Same per-plotter folder as Conditions.csv, so the file that GetCL2MaxCONDNO read is the
        ' one rewritten here.
        FilePath = FilePath + "\" + MYSETTING_FOLDER_NAME + PlotterName_ComboBox.SelectedItem + "\" + "OutputConditionNameData.csv"

        ''区切りで文字列を取得する
        If VB.Dir(FilePath, FileAttribute.Directory) = "" Then
            OutputNameMigFlag = False '全データ新規作成のフラグをON
            CsvLineVal_Mig = 1 'タイトル行のみ更新する場合は１をセットする
        Else
            CsvLineVal_Mig = CalcCsvRowCount(FilePath)  '既存データのデータ行数をセットする
        End If

        '区切りで文字列を取得する
        Dim S_Mig(OutputNameColNum_New - 1, CsvLineVal_Mig - 1) As String

        If OutputNameMigFlag = True Then '既存データに複写する場合

            FileOpen(1, FilePath, OpenMode.Input)
            MyString = LineInput(1) 'タイトル行を読み飛ばす
            t = 0
            On Error GoTo 0

            ''----ファイルの内容を定義変数に複写する
            Do Until EOF(1)
                MyString = LineInput(1) '文字列をファイルから読み込む
                SubRoutine.GetToken(MyString, ",", MigStr, 0)

                For i = 0 To OutputNameColNum_New - 1
                    S_Mig(i, t) = MigStr(i)
                Next i

                t = t + 1
            Loop

            FileClose(1)
        End If

        Dim MatName As String
        Dim Thickness As String
        Dim dtNow As System.DateTime
        ' Taken once, so every name built in this run carries the same 14-digit yyyyMMddHHmmss
        ' stamp.
        dtNow = System.DateTime.Now
        Dim OldFilePath As String
        Dim MigFilePath As String
        Dim Line_Val As String
        Dim Line_Mig As String

        OldFilePath = SubRoutine.InstallFolder + "\DataBase\OutputConditionNameData.csv"
        MigFilePath = FilePath

        '移行先のOutputConditionName.csvが存在しない場合、初期ファイルから複写
        If VB.Dir(MigFilePath, FileAttribute.Normal) = "" Then

            '[CAM1]_ADFLEX_02_   05_20180220143526
            '[CAM1]_NEOTEC_H-H2_ 025_20180220143527
            ''作成日時
            ''CadData名

            '条件移行が上書きの場合
            For i = 0 To CsvLineVal - 1

                NewLine = ""

                NewLine = S_Temp(2, i)              ''No.は同一のものをセット
                ' Each lookup reopens and rescans its whole source file through file number 1,
                ' which is free because the MyCondSet read above is closed. An ID with no match
                ' yields an empty part, as in [CAM1]__0.5_.
                MatName = GetMatNameFromMATID(S_Temp(0, i))
                Thickness = GetThicknessFromTHICKNESSID(S_Temp(1, i))

                CL2CondName = "[CAM1]_" + MatName + "_" + Thickness + "_" + dtNow.ToString("yyyyMMddHHmmss")

                NewLine = NewLine + "," + CL2CondName
                ' All lines are built before file 1 is opened for writing, because the lookups
                ' above open file 1 themselves and cannot run while it is held.
                Temp_CL2CondVal(i) = NewLine
            Next


            ''初期ファイルを複写する
            FileCopy(OldFilePath, MigFilePath)
            FileOpen(1, MigFilePath, OpenMode.Output)

            PrintLine(1, SubRoutine.CFGFileData.Setting.OutputNameTitle_New)

            For i = 0 To CsvLineVal - 1
                PrintLine(1, Temp_CL2CondVal(i))
            Next
            FileClose(1)

        Else
            '条件名が重複の場合、条件値から条件名を作成して書き込む
            For i = 0 To CsvLineVal - 1

                NewLine = ""

                ' Offset by NumCL2CONDNO, as in MigrationConditions, so each name carries the same
                ' number as its appended condition. For example, 3 plus 12 gives 15.
                NewLine = S_Temp(2, i) + NumCL2CONDNO
                MatName = GetMatNameFromMATID(S_Temp(0, i))
                Thickness = GetThicknessFromTHICKNESSID(S_Temp(1, i))

                CL2CondName = "[CAM1]_" + MatName + "_" + Thickness + "_" + dtNow.ToString("yyyyMMddHHmmss")

                NewLine = NewLine + "," + CL2CondName
                Temp_CL2CondVal(i) = NewLine

            Next i

            ' Opening for Output empties the file, but its existing rows are already in S_Mig and
            ' are written back before the new lines.
            FileOpen(1, MigFilePath, OpenMode.Output)
            PrintLine(1, SubRoutine.CFGFileData.Setting.OutputNameTitle_New)

            '見出しデータを作成してから書き込む
            For i = 0 To CsvLineVal_Mig - 1

                Line_Mig = ""

                For s = 0 To SubRoutine.CFGFileData.Setting.OutputNameColNum_New - 1
                    Line_Val = S_Mig(s, i)

                    If Line_Mig = "" Then
                        Line_Mig = Line_Val
                    Else
                        Line_Mig = Line_Mig + "," + Line_Val

                    End If
                Next s

                PrintLine(1, Line_Mig)
            Next


            For i = 0 To CsvLineVal - 1

                PrintLine(1, Temp_CL2CondVal(i))
            Next
            FileClose(1)

        End If

        Exit Sub
    End Sub

    '--------------------------------------------------
    '機能:MyCondSet.csvを移行する
    '返り値:なし
    '機能説明: 
    '    ・MyCondSet.csvを読み込み、移行先のMyCondSet.csvに追加する
    '    ・移行先のMyCondSet.csvが存在しない場合、初期ファイルから複写して作成する
    '引き数:
    '備考:
    '---------------------------------------------------
    Private Sub MigrationMyCondSet()

        Dim MyString As String
        Dim i, t As Short
        Dim CondSetColNum_Old As Short  '旧CAM1プロファイルの項目数
        Dim CondSetColNum_New As Short  '新CAM1プロファイルの項目数
        Dim s As Short

        Dim TempStr(SubRoutine.CFGFileData.Setting.CondSetColNum_Old) As String
        Dim MigStr(SubRoutine.CFGFileData.Setting.CondSetColNum_New) As String

        Dim CsvLineVal As Short
        Dim CsvLineVal_Mig As Short
        Dim CondSetMigFlag As Boolean
        Dim NewLine As String

        CondSetColNum_Old = SubRoutine.CFGFileData.Setting.CondSetColNum_Old
        CondSetColNum_New = SubRoutine.CFGFileData.Setting.CondSetColNum_New

        '区切りで文字列を取得する
        CsvLineVal = CalcCsvRowCount(DBFolder_Text.Text + "\" + "MyCondSet.csv")
        ' Same columns-by-rows layout, here for the source MyCondSet.csv.
        Dim S_Temp(CondSetColNum_Old - 1, CsvLineVal - 1) As String

        FileOpen(1, DBFolder_Text.Text + "\" + "MyCondSet.csv", OpenMode.Input)
        MyString = LineInput(1) 'タイトル行を読み飛ばす
        t = 0
        On Error GoTo 0

        ''----ファイルの内容を定義変数に複写する
        Do Until EOF(1)
            MyString = LineInput(1) '文字列をファイルから読み込む
            SubRoutine.GetToken(MyString, ",", TempStr, 0)

            For i = 0 To CondSetColNum_Old - 1
                S_Temp(i, t) = TempStr(i)
            Next i

            t = t + 1
        Loop

        FileClose(1)

        CondSetMigFlag = True '書き込み方法の制御フラグ（True:既存データに複写 False:全データ新規作成）

        'ﾌｧｲﾙパスの設定
        Dim FilePath As String
        FilePath = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments")
        ' MyCondSet.csv is kept per plotter, next to Conditions.csv and
        ' OutputConditionNameData.csv.
        FilePath = FilePath + "\" + MYSETTING_FOLDER_NAME + PlotterName_ComboBox.SelectedItem + "\" + "MyCondSet.csv"


        ''区切りで文字列を取得する
        If VB.Dir(FilePath, FileAttribute.Directory) = "" Then
            CondSetMigFlag = False '全データ新規作成のフラグをON
            CsvLineVal_Mig = 1 'MyCondSet.csvのタイトル行のみ更新する場合は１をセットする
        Else
            CsvLineVal_Mig = CalcCsvRowCount(FilePath)
        End If

        '区切りで文字列を取得する
        Dim S_Mig(CondSetColNum_New - 1, CsvLineVal_Mig - 1) As String

        If CondSetMigFlag = True Then '既存データに複写する場合

            FileOpen(1, FilePath, OpenMode.Input)
            MyString = LineInput(1) 'タイトル行を読み飛ばす
            t = 0
            On Error GoTo 0

            ''----ファイルの内容を定義変数に複写する
            Do Until EOF(1)
                MyString = LineInput(1) '文字列をファイルから読み込む
                SubRoutine.GetToken(MyString, ",", MigStr, 0)

                For i = 0 To CondSetColNum_New - 1
                    S_Mig(i, t) = MigStr(i)
                Next i

                t = t + 1
            Loop

            FileClose(1)
        End If

        Dim OldFilePath As String
        Dim MigFilePath As String
        Dim Line_Val As String
        Dim Line_Mig As String
        Dim Dir As String

        OldFilePath = SubRoutine.InstallFolder + "\DataBase\MyCondSet.csv"
        MigFilePath = FilePath

        '移行先のMyCondSet.csvが存在しない場合、初期ファイルから複写
        If VB.Dir(MigFilePath, FileAttribute.Normal) = "" Then

            ' Created here as well, because this file may be the first one written into a new
            ' plotter subfolder.
            Dir = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments") + "\" + MYSETTING_FOLDER_NAME + PlotterName_ComboBox.SelectedItem
            If System.IO.Directory.Exists(Dir) = False Then
                MkDir(Dir)
            End If

            '条件移行が上書きの場合
            FileCopy(OldFilePath, MigFilePath)
            FileOpen(1, MigFilePath, OpenMode.Output)

            PrintLine(1, SubRoutine.CFGFileData.Setting.CondSetFile_New)

            For i = 0 To CsvLineVal - 1

                NewLine = ""

                ' A new row starts with the source condition No., followed by the fixed values 0
                ' and 360.
                NewLine = S_Temp(2, i)              ''No.は同一のものをセット
                NewLine = NewLine & "," & "0"       'New
                NewLine = NewLine & "," & "360"       'New
                ' The remaining fields draw on source columns 14, 13, 3, 4, 7, 9, 5, 6, 15 to 20,
                ' 27 to 32, 33 and 34 in that order, with 0 in every other position. Source
                ' columns 0 and 1 are used only by MigrationOutputConditionName.
                NewLine = NewLine & "," & S_Temp(14, i)  ''IsContCut
                NewLine = NewLine & "," & S_Temp(13, i)  ''IsExtCut
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & S_Temp(3, i)  ''IsRoughCut
                NewLine = NewLine & "," & S_Temp(4, i)  ''IsFinishCut
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & S_Temp(7, i)  ''LeadIn 
                NewLine = NewLine & "," & S_Temp(9, i)
                NewLine = NewLine & "," & S_Temp(5, i)   ''Note
                NewLine = NewLine & "," & "0"       ''Note
                NewLine = NewLine & "," & S_Temp(6, i)   ''Note
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & S_Temp(15, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(16, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(17, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(18, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(19, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(20, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(27, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(28, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(29, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(30, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(31, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(32, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver4.00
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & S_Temp(33, i)       ''New @@@PH3 ver5.20
                NewLine = NewLine & "," & S_Temp(34, i)       ''New @@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20


                NewLine = NewLine & String.Concat(Enumerable.Repeat(",0", CondSetColNum_New - CondSetColNum))  ''New: the fields the new title has beyond these
                PrintLine(1, NewLine)

            Next
            FileClose(1)

        Else
            '条件名が重複の場合、文字列の条件値を加算してリネームする

            FileOpen(1, MigFilePath, OpenMode.Output)
            ' Opening for Output empties the destination, whose rows were read into S_Mig
            ' beforehand and are written back first.
            PrintLine(1, SubRoutine.CFGFileData.Setting.CondSetFile_New)

            '既存データを書き込む
            For i = 0 To CsvLineVal_Mig - 1

                Line_Mig = ""

                For s = 0 To SubRoutine.CFGFileData.Setting.CondSetColNum_New - 1
                    Line_Val = S_Mig(s, i)

                    If Line_Mig = "" Then
                        Line_Mig = Line_Val
                    Else
                        Line_Mig = Line_Mig + "," + Line_Val

                    End If
                Next s

                PrintLine(1, Line_Mig)
            Next

            For i = 0 To CsvLineVal - 1


                NewLine = ""

                ' Under Option Strict Off this adds numerically, so source No. 4 with NumCL2CONDNO
                ' 12 becomes 16. The same offset is used in Conditions.csv and
                ' OutputConditionNameData.csv, so the three files stay aligned.
                NewLine = S_Temp(2, i) + NumCL2CONDNO        ''Output name No.に移行先の最大番号を加算する
                NewLine = NewLine & "," & "0"       'New
                NewLine = NewLine & "," & "360"       'New
                NewLine = NewLine & "," & S_Temp(14, i)  ''IsContCut
                NewLine = NewLine & "," & S_Temp(13, i)  ''IsExtCut
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & S_Temp(3, i)  ''IsRoughCut
                NewLine = NewLine & "," & S_Temp(4, i)  ''IsFinishCut
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & S_Temp(7, i)  ''LeadIn 
                NewLine = NewLine & "," & S_Temp(9, i)
                NewLine = NewLine & "," & S_Temp(5, i)   ''Note
                NewLine = NewLine & "," & "0"       ''Note
                NewLine = NewLine & "," & S_Temp(6, i)   ''Note
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & "0"       ''New
                NewLine = NewLine & "," & S_Temp(15, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(16, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(17, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(18, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(19, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(20, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(27, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(28, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(29, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(30, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(31, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & S_Temp(32, i)       ''New @@@PH3 ver4.00
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver4.00
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.05
                NewLine = NewLine & "," & S_Temp(33, i)       ''New @@@PH3 ver5.20
                NewLine = NewLine & "," & S_Temp(34, i)       ''New @@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20
                NewLine = NewLine & "," & "0"       ''New                    '@@@PH3 ver5.20


                NewLine = NewLine & String.Concat(Enumerable.Repeat(",0", CondSetColNum_New - CondSetColNum))  ''New: the fields the new title has beyond these
                PrintLine(1, NewLine)
            Next
            FileClose(1)

        End If

        Exit Sub
    End Sub

    '--------------------------------------------------
    '機能:必要な外部データの読み込み
    '返り値:
    '機能説明: 
    '    ・CsvFilePass:カウントしたいcsvのフルパス
    '引き数:行数
    '備考:Line Input #で改行された文字列を取得できない不具合有り
    '---------------------------------------------------
    Public Function CalcCsvRowCount(ByVal CsvFilePass As String) As Short

        ' Counts the lines after the header by reading to EOF, so a header plus three rows returns
        ' 3 and a header alone returns 0. It opens file number 1, so it must not be called while
        ' another read holds that number. Every caller sizes its row arrays with this count minus
        ' 1.
        Dim MyString As String
        Dim L_Cnt As Short

        FileOpen(1, CsvFilePass, OpenMode.Input)
        MyString = LineInput(1) 'タイトル行を読み飛ばす
        L_Cnt = 0
        On Error GoTo 0

        ''----Count数をカウント
        Do Until EOF(1)
            MyString = LineInput(1) '文字列をファイルから読み込む
            L_Cnt = L_Cnt + 1
        Loop

        FileClose(1)
        CalcCsvRowCount = L_Cnt
        Exit Function

    End Function

    '定義:CAMLINK2 MAX番号を取得する
    '返り値:OutputConditionNameData.csvの最大条件番号
    Public Function GetCL2MaxCONDNO() As Short
        ' Scans the selected plotter's OutputConditionNameData.csv and returns the largest
        ' first-column value, so rows numbered 3, 7 and 5 give 7. A missing file, or one with only
        ' a header, gives 0, because MaxCondNo starts at the Short default.
        Dim MyString As String
        Dim L_Cnt As Short
        Dim MaxCondNo As Short
        Dim CondNameFileExists As Boolean
        Dim i As Short
        Dim FilePath As String

        Dim TempCL2Cond(SubRoutine.CFGFileData.Setting.OutputNameColNum_New) As String

        L_Cnt = 0
        CondNameFileExists = True
        FilePath = CreateObject("WScript.Shell", "").SpecialFolders("MyDocuments")
        FilePath = FilePath + "\" + MYSETTING_FOLDER_NAME + PlotterName_ComboBox.SelectedItem + "\" + "OutputConditionNameData.csv"

        ' The file is opened only when Dir finds it, so an absent file is never read.
        If VB.Dir(FilePath, FileAttribute.Directory) = "" Then
            CondNameFileExists = False
            L_Cnt = 0
        End If

        If CondNameFileExists = True Then

            FileOpen(1, FilePath, OpenMode.Input)
            MyString = LineInput(1) 'タイトル行を読み飛ばす
            On Error GoTo 0

            Do Until EOF(1)
                MyString = LineInput(1) '文字列をファイルから読み込む
                SubRoutine.GetToken(MyString, ",", TempCL2Cond, 0)

                For i = 0 To SubRoutine.CFGFileData.Setting.OutputNameColNum_New - 1

                    If i = 0 Then '
                        ' Under Option Strict Off, the string token is compared with the Short as
                        ' a number, so 10 beats 9 rather than losing as text. The enclosing column
                        ' loop acts only at i = 0.
                        If TempCL2Cond(i) > MaxCondNo Then
                            MaxCondNo = TempCL2Cond(i)
                        End If
                    End If
                Next i
            Loop
            FileClose(1)
        End If

        GetCL2MaxCONDNO = MaxCondNo


    End Function

    '定義:MATIDに関連するMaterialNameを読み込む
    '返り引数：Material名
    '変数:MATID
    Private Function GetMatNameFromMATID(ByVal MATID As String) As String

        ' Reloads all of Materials.csv on every call and returns column 1 of the last row whose
        ' column 0 equals MATID. It returns Nothing when no row matches. The match is a string
        ' comparison, so 5 and 05 count as different IDs.
        Dim MyString As String
        Dim CountString As Short
        Dim t As Short
        Dim i As Short
        Dim MatName As String

        Dim MTempStr(SubRoutine.CFGFileData.Setting.MtlColNum_Old) As String


        '区切りで文字列を取得する
        CountString = CalcCsvRowCount(DBFolder_Text.Text + "\" + "Materials.csv")
        Dim S_Temp(SubRoutine.CFGFileData.Setting.MtlColNum_Old - 1, CountString - 1) As String

        ''----ファイルの内容を定義変数に複写する
        'MATIDとMATNAME
        FileOpen(1, DBFolder_Text.Text + "\" + "Materials.csv", OpenMode.Input)
        MyString = LineInput(1) 'タイトル行を読み飛ばす
        t = 0
        On Error GoTo 0

        Do Until EOF(1)
            MyString = LineInput(1) '文字列をファイルから読み込む
            SubRoutine.GetToken(MyString, ",", MTempStr, 0)

            For i = 0 To SubRoutine.CFGFileData.Setting.MtlColNum_Old - 1
                S_Temp(i, t) = MTempStr(i)
            Next i

            t = t + 1
        Loop
        FileClose(1)

        'MATIDに一致するMaterial名を取得する
        For i = 0 To CountString - 1
            ' The loop does not stop at a match, so when an ID repeats, a later row wins.
            If S_Temp(0, i) = MATID Then
                MatName = S_Temp(1, i)
            End If
        Next i

        GetMatNameFromMATID = MatName

    End Function

    '定義:THICKNESSIDに関連するThicknessを読み込む
    '返り引数：Thickness
    '変数:THICKNESSID
    Private Function GetThicknessFromTHICKNESSID(ByVal THICKNESSID As String) As String

        ' The same lookup over Thickness.csv: it rereads the file on each call and returns column
        ' 1 of the last row whose column 0 equals THICKNESSID as text, or Nothing when no row
        ' matches.
        Dim MyString As String
        Dim CountString As Short
        Dim t As Short
        Dim i As Short
        Dim Thickness As String

        Dim MTempStr(SubRoutine.CFGFileData.Setting.MtlColNum_Old) As String

        '区切りで文字列を取得する
        CountString = CalcCsvRowCount(DBFolder_Text.Text + "\" + "Thickness.csv")
        Dim S_Temp(SubRoutine.CFGFileData.Setting.TicColNum_Old - 1, CountString - 1) As String

        ''----ファイルの内容を定義変数に複写する
        'THICKNESSIDとTHICKNESS
        FileOpen(1, DBFolder_Text.Text + "\" + "Thickness.csv", OpenMode.Input)
        MyString = LineInput(1) 'タイトル行を読み飛ばす
        t = 0
        On Error GoTo 0

        Do Until EOF(1)
            MyString = LineInput(1) '文字列をファイルから読み込む
            SubRoutine.GetToken(MyString, ",", MTempStr, 0)

            For i = 0 To SubRoutine.CFGFileData.Setting.TicColNum_Old - 1
                S_Temp(i, t) = MTempStr(i)

            Next i

            t = t + 1
        Loop
        FileClose(1)

        'THICKNESSIDに一致するThicknessを取得する
        For i = 0 To CountString - 1
            ' As with materials, the comparison is on text and does not stop at a match, so the
            ' last matching row decides the result.
            If S_Temp(0, i) = THICKNESSID Then
                Thickness = S_Temp(1, i)
            End If
        Next i

        GetThicknessFromTHICKNESSID = Thickness

    End Function
End Class
