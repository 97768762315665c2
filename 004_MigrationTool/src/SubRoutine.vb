' Holds the migration settings shared across the tool: file names and column counts as constants,
' plus one global CFGFileData that holds header lines, column counts and per-column mapping
' strings. InitializeCFGFileData fills CFGFileData with built-in defaults, and CFGFileRead then
' overrides it key by key from an INI file in the install folder. CFGFileRead reads each key
' through INICFGReadWrapper, which calls the Windows GetPrivateProfileStringA function and reports
' success only when a non-empty value comes back. Initialization must come first, because the read
' never restores a default. GetToken splits a string on a one-character separator into a caller's
' array, and ConvertComma uses it to turn every comma into a period.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Module SubRoutine

	''' <summary>
	''' Bare file names with no folder part.
	''' </summary>
	Public Const MtlFile As String = "Materials.csv"
	Public Const TicFile As String = "Thickness.csv"
	Public Const PenFile As String = "MyPens.csv"
    Public Const JokenFile As String = "Conditions.csv"
    Public Const CondSetFile As String = "MyCondSet.csv"
    Public Const CutConditionNameFile As String = "OutputConditionNameData.csv"

    ''' <summary>
    ''' Column counts per CSV. The 2 for materials and thickness agree with MtlColNum_Old and
    ''' TicColNum_Old, and 8, 11 and 56 agree with PenColNum_New, JokenColNum_New and
    ''' CondSetColNum_New, which are the name counts of the *_New titles. CFGFileRead can change the
    ''' CFGFileData counts at run time but never these constants, so the two can drift apart.
    ''' </summary>
    Public Const MtlColNum As Short = 2
	Public Const TicColNum As Short = 2
	Public Const PenColNum As Short = 8
	Public Const JokenColNum As Short = 11
    Public Const CondSetColNum As Short = 56
    Public StartFlag As Boolean
	Public AplName As String
    ''' <summary>
    ''' Global settings object: InitializeCFGFileData gives it defaults and CFGFileRead then
    ''' overwrites the fields whose keys the INI file supplies.
    ''' </summary>
    Public CFGFileData As StrCfgFileData
    ''' <summary>
    ''' The install folder, without a closing "\": C:\CAMLINK2 unless the environment variable
    ''' MIGTOOL_INSTALL_DIR names another folder.
    ''' </summary>
    Public InstallFolder As String = If(Environment.GetEnvironmentVariable("MIGTOOL_INSTALL_DIR"), "C:\CAMLINK2")

    ''' <summary>
    ''' One mapping string per pen column, read from the MyPens section. Each default has the form
    ''' "new,old,flag": the 1-based position in PenTitle_New, the position in PenTitle_Old or 0 when
    ''' the old title has no such column, and a flag that is 1 exactly when that old position is 0.
    ''' For example, DIAMETER "7,0,1" is the seventh new column with no old source.
    ''' </summary>
    Public Structure StrCfgMyPensData
        Dim PENNO As String
        Dim PENNAME As String
        Dim PENTYPE As String
        Dim OFFSET As String
        Dim WIDTH As String
        Dim HEIGHT As String
        Dim DIAMETER As String              '追加
        Dim VCUTMINLENGTH As String         '追加
    End Structure

    ''' <summary>
    ''' One mapping string per column of CondSetFile_New, in the same order (56 fields), read from
    ''' the MyCondSet section. The old position can differ from the new one and can point to an old
    ''' column with another name. For example, SITAFLAG "4,15,0" is new column 4 from the 15th old
    ''' name, and MINPRESS "12,6,0" takes old position 6, MINRPRESS.
    ''' </summary>
    Public Structure StrCfgMyCondSetsData
        Dim CONDNO As String
        Dim mWorkTHICKNESS As String    '移動
        Dim CircleOverCut As String     '移動
        Dim SITAFLAG As String          'UpDown
        Dim STARTPRESS As String        'UpDown
        Dim MinDiameter As String       '追加
        Dim MINMUMR As String           'UpDown
        Dim MINARC As String            'UpDown
        Dim MINUnit As String       '追加
        Dim MINTOOL As String           'UpDown
        Dim MINRCUTTERID As String      'UpDown
        Dim MINPRESS As String          'UpDown
        Dim MINRZPOS As String      '追加
        Dim MINRSPEED As String         'UpDown
        Dim MINRZSPEED As String    '追加
        Dim DEGSet As String        '追加
        Dim Unit1DEG1 As String
        Dim Unit1DEG2 As String
        Dim Unit1DEG3 As String
        Dim Unit1DEG4 As String
        Dim Unit1DEG5 As String
        Dim Unit1DEG6 As String
        Dim Unit1DEG7 As String      '追加
        Dim Unit2DEG1 As String
        Dim Unit2DEG2 As String
        Dim Unit2DEG3 As String
        Dim Unit2DEG4 As String
        Dim Unit2DEG5 As String
        Dim Unit2DEG6 As String
        Dim Unit2DEG7 As String      '追加
        Dim Unit3DEG1 As String  '追加
        Dim Unit3DEG2 As String  '追加
        Dim Unit3DEG3 As String  '追加
        Dim Unit3DEG4 As String  '追加
        Dim Unit3DEG5 As String  '追加
        Dim Unit3DEG6 As String  '追加
        Dim Unit3DEG7 As String  '追加
        Dim CircleCutCount As String        '追加
        Dim CircleCutCountDiameter As String        '追加
        Dim CircleCutCountPlusCutTimes As String        '追加
        Dim mUseOut As String        '追加
        Dim mAdStEnd As String        '追加
        Dim mJointSet As String        '追加
        Dim mJointNum As String        '追加
        Dim mJointL As String        '追加
        Dim mJointH As String        '追加
        Dim mJointPause As String        '追加
        Dim mFinishCut As String        '追加
        Dim mFinishOffset As String        '追加
        Dim vPos As String        '追加
        Dim vFoldW As String        '追加
        Dim vDir As String        '追加
        Dim vZUncutSingle As String        '追加
        Dim vZUncutDouble As String        '追加
        Dim vFoldWSingle As String        '追加
        Dim vTheta As String        '追加
    End Structure

    ''' <summary>
    ''' Mapping strings for the conditions file in JokenTitle_New order. The old positions reorder
    ''' the columns: CUTPRESS "5,2,0" is new column 5, taken from CUTPRESS, the second name of
    ''' JokenTitle_Old.
    ''' </summary>
    Public Structure StrCfgConditionsData
        Dim CONDNO As String
        Dim UNIT As String
        Dim TOOLNO As String
        Dim CUTTERNO As String
        Dim CUTPRESS As String
        Dim CUTDOWN As String
        Dim CUTSPEED As String
        Dim CUTCOUNT As String
        Dim CUTDIR As String
        Dim RPM As String
        Dim ZSPEED As String
    End Structure

    Public Structure StrCfgSystemData
        Dim Version As String
    End Structure

    ''' <summary>
    ''' Header lines and column counts for the old and new layouts. Each title is a comma-joined
    ''' list of column names, and in the defaults each count equals the number of names in the
    ''' matching title (JokenTitle_Old has 7 names and JokenColNum_Old is 7). Materials and
    ''' thickness have only old entries, the output name file only new ones, and pens, conditions
    ''' and condition sets both.
    ''' </summary>
    Public Structure StrCfgSettingData
        Dim MtlTitle_Old As String
        Dim TicTitle_Old As String
        Dim PenTitle_Old As String
        Dim JokenTitle_Old As String
        Dim CondSetFile_Old As String
        Dim MtlColNum_Old As Short
        Dim TicColNum_Old As Short
        Dim PenColNum_Old As Short
        Dim JokenColNum_Old As Short
        Dim CondSetColNum_Old As Short

        Dim PenTitle_New As String
        Dim JokenTitle_New As String
        Dim CondSetFile_New As String
        Dim OutputNameTitle_New As String
        Dim PenColNum_New As Short
        Dim JokenColNum_New As Short
        Dim CondSetColNum_New As Short
        Dim OutputNameColNum_New As Short
    End Structure

    ''' <summary>
    ''' Groups the settings by INI section; each member carries the name of the section CFGFileRead
    ''' reads it from.
    ''' </summary>
    Public Structure StrCfgFileData
        Dim System As StrCfgSystemData
        Dim Setting As StrCfgSettingData
        Dim MyPens As StrCfgMyPensData
        Dim MyCondSet As StrCfgMyCondSetsData
        Dim Conditions As StrCfgConditionsData
    End Structure

    ''' <summary>
    ''' Writes OrgText to retStr with every comma replaced by a period and leaves OrgText unchanged.
    ''' For example, "12,5" splits into "12" and "5" and comes back as "12.5", and "1,2,3" as
    ''' "1.2.3". Every field is joined, whether or not it holds digits.
    ''' </summary>
    Public Sub ConvertComma(ByRef OrgText As String, ByRef retStr As String)
        Dim liCnt As Short
        ' Slots 0 to 30, so OrgText may hold at most 30 commas; one more would make GetToken index
        ' past the end of the array and raise an error.
        Dim lsBuf(30) As String   '出力データバッファ
        Dim liBufCnt As Short

        '項目数を取得
        GetToken(OrgText, ",", lsBuf, liBufCnt)

        ' No comma means one field, so the text is returned as is. GetToken yields at least one
        ' field even for an empty string, so liBufCnt is never 0 here.
        If liBufCnt <= 1 Then
            retStr = OrgText
            Exit Sub
        End If

        ' Starts from the first field and appends each later field after a period, so empty fields
        ' survive: "1,,2" becomes "1..2".
        retStr = lsBuf(0)
        '１項目目以降、もし数値が含まれている場合は区切り文字に変換
        For liCnt = 1 To liBufCnt - 1
            retStr = retStr & "." & lsBuf(liCnt)
        Next
    End Sub

    ''' <summary>
    ''' Splits SeparateText at each occurrence of SeparateCharacter into ret(0), ret(1) and so on,
    ''' and sets n to the number of fields, which is the separator count plus one. The caller must
    ''' size ret with enough slots, and the text itself is not changed.
    ''' </summary>
    Public Sub GetToken(ByRef SeparateText As String, ByRef SeparateCharacter As String, ByRef ret() As String, ByRef n As Short)
        Dim BeginPos As Short
        Dim FindPos As Short
        ' BeginPos is the 1-based position of the last separator found (0 before the first), and
        ' FindPos is the position of the next one, or 0 when InStr finds none.
        n = 0
        BeginPos = 0
        FindPos = VB.InStr(SeparateText, SeparateCharacter)
        Do Until FindPos = 0
            ' The field runs from just after BeginPos to just before FindPos, and the length
            ' FindPos - BeginPos - 1 assumes a one-character separator. Tracing "ab,c": FindPos 3
            ' gives Mid(s, 1, 2) = "ab", then BeginPos becomes 3 and the search from position 4
            ' finds nothing.
            ret(n) = VB.Mid(SeparateText, BeginPos + 1, FindPos - BeginPos - 1)
            BeginPos = FindPos
            FindPos = VB.InStr(BeginPos + 1, SeparateText, SeparateCharacter)
            n = n + 1
        Loop
        ' The text after the last separator is the final field: for "ab,c" that is Right(s, 4 - 3)
        ' = "c", and n ends at 2. With no separator the whole text becomes ret(0), and a trailing
        ' separator yields an empty last field.
        ret(n) = VB.Right(SeparateText, VB.Len(SeparateText) - BeginPos)
        n = n + 1
    End Sub

    ''' <summary>
    ''' Sets every CFGFileData field to its built-in default. It must run before CFGFileRead, which
    ''' only overwrites fields whose keys it finds; calling it afterwards would wipe the values
    ''' taken from the file.
    ''' </summary>
    Public Sub InitializeCFGFileData()
        CFGFileData.System.Version = "1.0.0"

        CFGFileData.Setting.MtlTitle_Old = "MATID,MATNAME"
        CFGFileData.Setting.TicTitle_Old = "THICKNESSID,THICKNESS"
        CFGFileData.Setting.PenTitle_Old = "PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT"
        CFGFileData.Setting.JokenTitle_Old = "CONDNO,CUTPRESS,CUTCOUNT,TOOLNO,CUTTERNO,CUTSPEED,CUTDOWN"
        ' 35 names, matching CondSetColNum_Old. The second number in each MyCondSet mapping below
        ' counts positions in this list from 1.
        CFGFileData.Setting.CondSetFile_Old = "MATID,THICKNESSID,CONDNO,MINMUMR,MINARC,MINRPRESS,MINRSPEED,MINTOOL,PORCUT,MINRCUTTERID,ALLPENFLAG,ALLPENPRESS,ALLPENSPEED,STARTPRESS,SITAFLAG,DEG1,DEG2,DEG3,DEG4,DEG5,DEG6,ENDLOCATE,ENDOFFSETX,ENDOFFSETY,WORK,ORECHECK,ORESUNPO,subDEG1,subDEG2,subDEG3,subDEG4,subDEG5,subDEG6,PlusCutDiameter,PlusCutTimes"

        ' Each default count equals the number of names in the matching title above: 2, 2, 6, 7
        ' and 35.
        CFGFileData.Setting.TicColNum_Old = 2
        CFGFileData.Setting.MtlColNum_Old = 2
        CFGFileData.Setting.PenColNum_Old = 6
        CFGFileData.Setting.JokenColNum_Old = 7
        CFGFileData.Setting.CondSetColNum_Old = 35

        CFGFileData.Setting.PenTitle_New = "PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT,DIAMETER,VCUTMINLENGTH"
        CFGFileData.Setting.JokenTitle_New = "CONDNO,UNIT,TOOLNO,CUTTERNO,CUTPRESS,CUTDOWN,CUTSPEED,CUTCOUNT,CUTDIR,RPM,ZSPEED"
        ' 56 names, in the same order as the fields of StrCfgMyCondSetsData and as the first
        ' numbers 1 to 56 of the MyCondSet mappings below.
        CFGFileData.Setting.CondSetFile_New = "CONDNO,mWorkTHICKNESS,CircleOverCut,SITAFLAG,STARTPRESS,MinDiameter,MINMUMR,MINARC,MINUnit,MINTOOL,MINRCUTTERID,MINPRESS,MINRZPOS,MINRSPEED,MINRZSPEED,DEGSet,Unit1DEG1,Unit1DEG2,Unit1DEG3,Unit1DEG4,Unit1DEG5,Unit1DEG6,Unit1DEG7,Unit2DEG1,Unit2DEG2,Unit2DEG3,Unit2DEG4,Unit2DEG5,Unit2DEG6,Unit2DEG7,Unit3DEG1,Unit3DEG2,Unit3DEG3,Unit3DEG4,Unit3DEG5,Unit3DEG6,Unit3DEG7,CircleCutCount,CircleCutCountDiameter,CircleCutCountPlusCutTimes,mUseOut,mAdStEnd,mJointSet,mJointNum,mJointL,mJointH,mJointPause,mFinishCut,mFinishOffset,vPos,vFoldW,vDir,vZUncutSingle,vZUncutDouble,vFoldWSingle,vTheta"
        CFGFileData.Setting.OutputNameTitle_New = "CONDNO,CONDNAME"

        ' 8, 11, 56 and 2 are the name counts of the four *_New titles, and the first three equal
        ' the PenColNum, JokenColNum and CondSetColNum constants.
        CFGFileData.Setting.PenColNum_New = 8
        CFGFileData.Setting.JokenColNum_New = 11
        CFGFileData.Setting.CondSetColNum_New = 56
        CFGFileData.Setting.OutputNameColNum_New = 2

        ' The first six pen columns keep their place (new n comes from old n). DIAMETER and
        ' VCUTMINLENGTH are added with old position 0 and flag 1.
        CFGFileData.MyPens.PENNO = "1,1,0"
        CFGFileData.MyPens.PENNAME = "2,2,0"
        CFGFileData.MyPens.PENTYPE = "3,3,0"
        CFGFileData.MyPens.OFFSET = "4,4,0"
        CFGFileData.MyPens.WIDTH = "5,5,0"
        CFGFileData.MyPens.HEIGHT = "6,6,0"
        CFGFileData.MyPens.DIAMETER = "7,0,1"
        CFGFileData.MyPens.VCUTMINLENGTH = "8,0,1"

        ' CONDNO moves from old position 3 to new position 1. Old positions 1, 2, 9, 11 to 13 and
        ' 22 to 27 appear in no mapping below, so those old columns have no target.
        CFGFileData.MyCondSet.CONDNO = "1,3,0"
        CFGFileData.MyCondSet.mWorkTHICKNESS = "2,0,1"
        CFGFileData.MyCondSet.CircleOverCut = "3,0,1"
        CFGFileData.MyCondSet.SITAFLAG = "4,15,0"
        CFGFileData.MyCondSet.STARTPRESS = "5,14,0"
        CFGFileData.MyCondSet.MinDiameter = "6,0,1"
        CFGFileData.MyCondSet.MINMUMR = "7,4,0"
        CFGFileData.MyCondSet.MINARC = "8,5,0"
        CFGFileData.MyCondSet.MINUnit = "9,0,1"
        CFGFileData.MyCondSet.MINTOOL = "10,8,0"
        CFGFileData.MyCondSet.MINRCUTTERID = "11,10,0"
        CFGFileData.MyCondSet.MINPRESS = "12,6,0"
        CFGFileData.MyCondSet.MINRZPOS = "13,0,1"
        CFGFileData.MyCondSet.MINRSPEED = "14,7,0"
        CFGFileData.MyCondSet.MINRZSPEED = "15,0,1"
        CFGFileData.MyCondSet.DEGSet = "16,0,1"
        ' Unit1DEG1 to Unit1DEG6 default to old positions 16 to 21 (DEG1 to DEG6), and Unit2DEG1
        ' to Unit2DEG6 to 28 to 33 (subDEG1 to subDEG6). Each Unit*DEG7 and every Unit3 entry has
        ' no old column.
        CFGFileData.MyCondSet.Unit1DEG1 = "17,16,0"
        CFGFileData.MyCondSet.Unit1DEG2 = "18,17,0"
        CFGFileData.MyCondSet.Unit1DEG3 = "19,18,0"
        CFGFileData.MyCondSet.Unit1DEG4 = "20,19,0"
        CFGFileData.MyCondSet.Unit1DEG5 = "21,20,0"
        CFGFileData.MyCondSet.Unit1DEG6 = "22,21,0"
        CFGFileData.MyCondSet.Unit1DEG7 = "23,0,1"
        CFGFileData.MyCondSet.Unit2DEG1 = "24,28,0"
        CFGFileData.MyCondSet.Unit2DEG2 = "25,29,0"
        CFGFileData.MyCondSet.Unit2DEG3 = "26,30,0"
        CFGFileData.MyCondSet.Unit2DEG4 = "27,31,0"
        CFGFileData.MyCondSet.Unit2DEG5 = "28,32,0"
        CFGFileData.MyCondSet.Unit2DEG6 = "29,33,0"
        CFGFileData.MyCondSet.Unit2DEG7 = "30,0,1"
        CFGFileData.MyCondSet.Unit3DEG1 = "31,0,1"
        CFGFileData.MyCondSet.Unit3DEG2 = "32,0,1"
        CFGFileData.MyCondSet.Unit3DEG3 = "33,0,1"
        CFGFileData.MyCondSet.Unit3DEG4 = "34,0,1"
        CFGFileData.MyCondSet.Unit3DEG5 = "35,0,1"
        CFGFileData.MyCondSet.Unit3DEG6 = "36,0,1"
        CFGFileData.MyCondSet.Unit3DEG7 = "37,0,1"
        CFGFileData.MyCondSet.CircleCutCount = "38,0,1"
        ' These two take the last two old names, PlusCutDiameter (34) and PlusCutTimes (35), while
        ' CircleCutCount itself has no old source.
        CFGFileData.MyCondSet.CircleCutCountDiameter = "39,34,0"
        CFGFileData.MyCondSet.CircleCutCountPlusCutTimes = "40,35,0"
        CFGFileData.MyCondSet.mUseOut = "41,0,1"
        CFGFileData.MyCondSet.mAdStEnd = "42,0,1"
        CFGFileData.MyCondSet.mJointSet = "43,0,1"
        CFGFileData.MyCondSet.mJointNum = "44,0,1"
        CFGFileData.MyCondSet.mJointL = "45,0,1"
        CFGFileData.MyCondSet.mJointH = "46,0,1"
        CFGFileData.MyCondSet.mJointPause = "47,0,1"
        CFGFileData.MyCondSet.mFinishCut = "48,0,1"
        CFGFileData.MyCondSet.mFinishOffset = "49,0,1"
        CFGFileData.MyCondSet.vPos = "50,0,1"
        CFGFileData.MyCondSet.vFoldW = "51,0,1"
        CFGFileData.MyCondSet.vDir = "52,0,1"
        CFGFileData.MyCondSet.vZUncutSingle = "53,0,1"
        CFGFileData.MyCondSet.vZUncutDouble = "54,0,1"
        CFGFileData.MyCondSet.vFoldWSingle = "55,0,1"
        CFGFileData.MyCondSet.vTheta = "56,0,1"
 
        ' CONDNO stays first and the other old columns are reordered to the new layout. UNIT,
        ' CUTDIR, RPM and ZSPEED have no old column.
        CFGFileData.Conditions.CONDNO = "1,1,0"
        CFGFileData.Conditions.UNIT = "2,0,1"
        CFGFileData.Conditions.TOOLNO = "3,4,0"
        CFGFileData.Conditions.CUTTERNO = "4,5,0"
        CFGFileData.Conditions.CUTPRESS = "5,2,0"
        CFGFileData.Conditions.CUTDOWN = "6,7,0"
        CFGFileData.Conditions.CUTSPEED = "7,6,0"
        CFGFileData.Conditions.CUTCOUNT = "8,3,0"
        CFGFileData.Conditions.CUTDIR = "9,0,1"
        CFGFileData.Conditions.RPM = "10,0,1"
        CFGFileData.Conditions.ZSPEED = "11,0,1"

    End Sub
    ''' <summary>
    ''' ANSI entry point of the Windows profile API. It copies the value of Key in Section of the
    ''' INI file into lpReturnedString, or lpDefault when the key or file is absent, and returns the
    ''' number of characters copied, without the terminating null.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Reads one INI value into GetStr and returns True only when a non-empty value was found.
    ''' GetStr is cleared first, so it is empty whenever the result is False.
    ''' </summary>
    Public Function INICFGReadWrapper(ByVal FilePath As String, ByVal Section As String, ByVal Key As String, ByRef GetStr As String) As Boolean
        Dim Length As Integer
        Dim buffer As Compatibility.VB6.FixedLengthString
        Dim Count As Integer

        ' 1024 characters are allocated but only 1000 are offered to the API, so a value longer
        ' than 999 characters comes back cut to 999.
        buffer = New Compatibility.VB6.FixedLengthString(1024)
        INICFGReadWrapper = False

        GetStr = ""

        ' iniファイル読出し
        Length = GetPrivateProfileString(Section, Key, "", buffer.Value, 1000, FilePath)
        ' With "" as the default, a missing file, section or key and a key with an empty value all
        ' return 0, so the caller keeps its current value.
        If Length = 0 Then
            'エラー
        Else
            Count = 0
            ' Counts any null characters just before position Length, moving backwards, so that
            ' Left keeps only the text in front of them. When the character at 0-based index
            ' Length - 1 is the last character of the value, Count stays 0.
            While ("" & vbNullChar) = buffer.Value(Length - Count - 1) : Count = Count + 1 : End While
            'buffer:設定値
            GetStr = VB.Left(buffer.Value, Length - Count)
            ' The literal value No becomes an empty string but still counts as a successful read,
            ' so it replaces the default with "" rather than keeping it.
            If GetStr = "No" Then
                GetStr = ""
            End If
            INICFGReadWrapper = True
        End If
    End Function

    ''' <summary>
    ''' Overrides CFGFileData from the INI file one key at a time. Each key name equals the field
    ''' name and each section name equals the CFGFileData member, and a key that reads as missing or
    ''' empty leaves its field as it was. GetStr is shared by all reads because the wrapper clears
    ''' it on every call.
    ''' </summary>
    Public Sub CFGFileRead()
        ' Only this path in the install folder is read. If the file is absent, every read fails and
        ' all defaults stay in place.
        Dim FilePath As String = InstallFolder + "\MigrationTool\MGTool.CFG"
        Dim GetStr As String = ""

        If INICFGReadWrapper(FilePath, "System", "Version", GetStr) Then
            CFGFileData.System.Version = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "MtlTitle_Old", GetStr) Then
            CFGFileData.Setting.MtlTitle_Old = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "TicTitle_Old", GetStr) Then
            CFGFileData.Setting.TicTitle_Old = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "PenTitle_Old", GetStr) Then
            CFGFileData.Setting.PenTitle_Old = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "JokenTitle_Old", GetStr) Then
            CFGFileData.Setting.JokenTitle_Old = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "CondSetFile_Old", GetStr) Then
            CFGFileData.Setting.CondSetFile_Old = GetStr
        End If
        ' Count keys go through Short.Parse, which throws for text that is not a whole number in
        ' the Short range, including the empty string a value of No produces. Nothing here catches
        ' the exception, so it reaches the caller and all later keys stay unread.
        If INICFGReadWrapper(FilePath, "Setting", "TicColNum_Old", GetStr) Then
            CFGFileData.Setting.TicColNum_Old = Short.Parse(GetStr)
        End If
        If INICFGReadWrapper(FilePath, "Setting", "MtlColNum_Old", GetStr) Then
            CFGFileData.Setting.MtlColNum_Old = Short.Parse(GetStr)
        End If
        If INICFGReadWrapper(FilePath, "Setting", "PenColNum_Old", GetStr) Then
            CFGFileData.Setting.PenColNum_Old = Short.Parse(GetStr)
        End If
        If INICFGReadWrapper(FilePath, "Setting", "JokenColNum_Old", GetStr) Then
            CFGFileData.Setting.JokenColNum_Old = Short.Parse(GetStr)
        End If
        If INICFGReadWrapper(FilePath, "Setting", "CondSetColNum_Old", GetStr) Then
            CFGFileData.Setting.CondSetColNum_Old = Short.Parse(GetStr)
        End If

        ' New-layout titles and counts. A title read from the file is not checked against its
        ' count.
        If INICFGReadWrapper(FilePath, "Setting", "PenTitle_New", GetStr) Then
            CFGFileData.Setting.PenTitle_New = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "JokenTitle_New", GetStr) Then
            CFGFileData.Setting.JokenTitle_New = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "CondSetFile_New", GetStr) Then
            CFGFileData.Setting.CondSetFile_New = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "OutputNameTitle_New", GetStr) Then
            CFGFileData.Setting.OutputNameTitle_New = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Setting", "PenColNum_New", GetStr) Then
            CFGFileData.Setting.PenColNum_New = Short.Parse(GetStr)
        End If
        If INICFGReadWrapper(FilePath, "Setting", "JokenColNum_New", GetStr) Then
            CFGFileData.Setting.JokenColNum_New = Short.Parse(GetStr)
        End If
        If INICFGReadWrapper(FilePath, "Setting", "CondSetColNum_New", GetStr) Then
            CFGFileData.Setting.CondSetColNum_New = Short.Parse(GetStr)
        End If
        If INICFGReadWrapper(FilePath, "Setting", "OutputNameColNum_New", GetStr) Then
            CFGFileData.Setting.OutputNameColNum_New = Short.Parse(GetStr)
        End If

        '-----------------------------------------------------------

        If INICFGReadWrapper(FilePath, "MyPens", "PENNO", GetStr) Then
            ' MyPens values replace whole mapping strings such as "7,0,1"; their format is not
            ' checked here.
            CFGFileData.MyPens.PENNO = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyPens", "PENNAME", GetStr) Then
            CFGFileData.MyPens.PENNAME = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyPens", "PENTYPE", GetStr) Then
            CFGFileData.MyPens.PENTYPE = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyPens", "OFFSET", GetStr) Then
            CFGFileData.MyPens.OFFSET = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyPens", "WIDTH", GetStr) Then
            CFGFileData.MyPens.WIDTH = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyPens", "HEIGHT", GetStr) Then
            CFGFileData.MyPens.HEIGHT = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyPens", "DIAMETER", GetStr) Then
            CFGFileData.MyPens.DIAMETER = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyPens", "VCUTMINLENGTH", GetStr) Then
            CFGFileData.MyPens.VCUTMINLENGTH = GetStr
        End If

        '--------------------------------------------------------------

        If INICFGReadWrapper(FilePath, "MyCondSet", "CONDNO", GetStr) Then
            ' All Short.Parse calls sit in the Setting block above, so a bad count stops the read
            ' before any mapping string is taken from the file.
            CFGFileData.MyCondSet.CONDNO = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mWorkTHICKNESS", GetStr) Then
            CFGFileData.MyCondSet.mWorkTHICKNESS = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "CircleOverCut", GetStr) Then
            CFGFileData.MyCondSet.CircleOverCut = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "SITAFLAG", GetStr) Then
            CFGFileData.MyCondSet.SITAFLAG = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "STARTPRESS", GetStr) Then
            CFGFileData.MyCondSet.STARTPRESS = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MinDiameter", GetStr) Then
            CFGFileData.MyCondSet.MinDiameter = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINMUMR", GetStr) Then
            CFGFileData.MyCondSet.MINMUMR = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINARC", GetStr) Then
            CFGFileData.MyCondSet.MINARC = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINUnit", GetStr) Then
            CFGFileData.MyCondSet.MINUnit = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINTOOL", GetStr) Then
            CFGFileData.MyCondSet.MINTOOL = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINRCUTTERID", GetStr) Then
            CFGFileData.MyCondSet.MINRCUTTERID = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINPRESS", GetStr) Then
            CFGFileData.MyCondSet.MINPRESS = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINRZPOS", GetStr) Then
            CFGFileData.MyCondSet.MINRZPOS = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINRSPEED", GetStr) Then
            CFGFileData.MyCondSet.MINRSPEED = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "MINRZSPEED", GetStr) Then
            CFGFileData.MyCondSet.MINRZSPEED = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "DEGSet", GetStr) Then
            CFGFileData.MyCondSet.DEGSet = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit1DEG1", GetStr) Then
            CFGFileData.MyCondSet.Unit1DEG1 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit1DEG2", GetStr) Then
            CFGFileData.MyCondSet.Unit1DEG2 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit1DEG3", GetStr) Then
            CFGFileData.MyCondSet.Unit1DEG3 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit1DEG4", GetStr) Then
            CFGFileData.MyCondSet.Unit1DEG4 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit1DEG5", GetStr) Then
            CFGFileData.MyCondSet.Unit1DEG5 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit1DEG6", GetStr) Then
            CFGFileData.MyCondSet.Unit1DEG6 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit1DEG7", GetStr) Then
            CFGFileData.MyCondSet.Unit1DEG7 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit2DEG1", GetStr) Then
            CFGFileData.MyCondSet.Unit2DEG1 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit2DEG2", GetStr) Then
            CFGFileData.MyCondSet.Unit2DEG2 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit2DEG3", GetStr) Then
            CFGFileData.MyCondSet.Unit2DEG3 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit2DEG4", GetStr) Then
            CFGFileData.MyCondSet.Unit2DEG4 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit2DEG5", GetStr) Then
            CFGFileData.MyCondSet.Unit2DEG5 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit2DEG6", GetStr) Then
            CFGFileData.MyCondSet.Unit2DEG6 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit2DEG7", GetStr) Then
            CFGFileData.MyCondSet.Unit2DEG7 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit3DEG1", GetStr) Then
            CFGFileData.MyCondSet.Unit3DEG1 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit3DEG2", GetStr) Then
            CFGFileData.MyCondSet.Unit3DEG2 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit3DEG3", GetStr) Then
            CFGFileData.MyCondSet.Unit3DEG3 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit3DEG4", GetStr) Then
            CFGFileData.MyCondSet.Unit3DEG4 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit3DEG5", GetStr) Then
            CFGFileData.MyCondSet.Unit3DEG5 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit3DEG6", GetStr) Then
            CFGFileData.MyCondSet.Unit3DEG6 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "Unit3DEG7", GetStr) Then
            CFGFileData.MyCondSet.Unit3DEG7 = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "CircleCutCount", GetStr) Then
            CFGFileData.MyCondSet.CircleCutCount = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "CircleCutCountDiameter", GetStr) Then
            CFGFileData.MyCondSet.CircleCutCountDiameter = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "CircleCutCountPlusCutTimes", GetStr) Then
            CFGFileData.MyCondSet.CircleCutCountPlusCutTimes = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mUseOut", GetStr) Then
            CFGFileData.MyCondSet.mUseOut = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mAdStEnd", GetStr) Then
            CFGFileData.MyCondSet.mAdStEnd = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mJointSet", GetStr) Then
            CFGFileData.MyCondSet.mJointSet = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mJointNum", GetStr) Then
            CFGFileData.MyCondSet.mJointNum = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mJointL", GetStr) Then
            CFGFileData.MyCondSet.mJointL = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mJointH", GetStr) Then
            CFGFileData.MyCondSet.mJointH = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mJointPause", GetStr) Then
            CFGFileData.MyCondSet.mJointPause = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mFinishCut", GetStr) Then
            CFGFileData.MyCondSet.mFinishCut = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "mFinishOffset", GetStr) Then
            CFGFileData.MyCondSet.mFinishOffset = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "vPos", GetStr) Then
            CFGFileData.MyCondSet.vPos = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "vFoldW", GetStr) Then
            CFGFileData.MyCondSet.vFoldW = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "vDir", GetStr) Then
            CFGFileData.MyCondSet.vDir = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "vZUncutSingle", GetStr) Then
            CFGFileData.MyCondSet.vZUncutSingle = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "vZUncutDouble", GetStr) Then
            CFGFileData.MyCondSet.vZUncutDouble = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "vFoldWSingle", GetStr) Then
            CFGFileData.MyCondSet.vFoldWSingle = GetStr
        End If
        If INICFGReadWrapper(FilePath, "MyCondSet", "vTheta", GetStr) Then
            CFGFileData.MyCondSet.vTheta = GetStr
        End If
        '-----------------------------------------------------------------

        If INICFGReadWrapper(FilePath, "Conditions", "CONDNO", GetStr) Then
            ' The Conditions section is read last. A key missing from it keeps its default from
            ' InitializeCFGFileData, such as "2,0,1" for UNIT.
            CFGFileData.Conditions.CONDNO = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "UNIT", GetStr) Then
            CFGFileData.Conditions.UNIT = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "TOOLNO", GetStr) Then
            CFGFileData.Conditions.TOOLNO = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "CUTTERNO", GetStr) Then
            CFGFileData.Conditions.CUTTERNO = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "CUTPRESS", GetStr) Then
            CFGFileData.Conditions.CUTPRESS = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "CUTDOWN", GetStr) Then
            CFGFileData.Conditions.CUTDOWN = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "CUTSPEED", GetStr) Then
            CFGFileData.Conditions.CUTSPEED = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "CUTCOUNT", GetStr) Then
            CFGFileData.Conditions.CUTCOUNT = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "CUTDIR", GetStr) Then
            CFGFileData.Conditions.CUTDIR = GetStr
        End If
        If INICFGReadWrapper(FilePath, "Conditions", "RPM", GetStr) Then
            CFGFileData.Conditions.RPM = GetStr
        End If
        ' ZSPEED is the last key; after it, CFGFileData holds the defaults merged with every value
        ' the file supplied.
        If INICFGReadWrapper(FilePath, "Conditions", "ZSPEED", GetStr) Then
            CFGFileData.Conditions.ZSPEED = GetStr
        End If


    End Sub
End Module
