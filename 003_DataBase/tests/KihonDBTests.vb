Imports System.Reflection
Imports R = DataBase.My.Resources

''' <summary>
''' Drives KihonDB as the program does: the loaders fill the grids from a series folder, the row
''' checks run on edited rows, and Exit writes the four files back. Private members are reached
''' through reflection; the form is created but never shown.
''' </summary>
Public Class KihonDBTests
    Implements IDisposable

    ''' <summary>
    ''' The temp root holds MyPens.csv at its top and the series folder S1 beneath it, matching the
    ''' two folders the form reads.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "kihondb-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' One form per test instance. Its grids are filled by the loaders but it is never shown.
    ''' </summary>
    Private ReadOnly form As New KihonDB()

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(root, "S1"))
        ' The pen file has 8 columns and rows without a trailing comma. Pen numbers 1 to 3 sit in
        ' grid rows 0 to 2.
        File.WriteAllLines(Path.Combine(root, "MyPens.csv"), {"PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT,DIAMETER,VCUTMINLENGTH", "1,TestBlade,0,0,0,0,0,0", "2,Flat blade,0,0.3,1,1,0,0", "3,V blade,1,0.5,2,2,3,10"})
        ' The series folder as Camlink2 saves it: every row ends with a comma.
        File.WriteAllLines(Path.Combine(root, "S1", "OutputConditionNameData.csv"), {"CONDNO,CONDNAME", "1,Paper,", "2,Cardboard,"})
        ' The header has 13 fields and each row has 14 because of the trailing comma. CUTTERNO
        ' values 2 and 3 refer to pens 2 and 3.
        File.WriteAllLines(Path.Combine(root, "S1", "Conditions.csv"), {"CONDNO,UNIT,TOOLNO,CUTTERNO,CUTPRESS,CUTDOWN,CUTSPEED,CUTCOUNT,CUTDIR,RPM,ZSPEED,VUNCUT,VOFFSET", "1,1,1,2,100,0,200,1,0,0,0,0,0,", "2,1,1,3,150,1,250,2,0,0,0,0,0,"})
        ' The header is CONDNO plus F2 to F70, which makes 70 fields. Condition 1 holds 69 zeros
        ' and condition 2 holds 69 fives.
        File.WriteAllLines(Path.Combine(root, "S1", "MyCondSet.csv"), {"CONDNO," & String.Join(",", Enumerable.Range(2, 69).Select(Function(i) "F" & i)), "1," & String.Join(",", Enumerable.Repeat("0", 69)) & ",", "2," & String.Join(",", Enumerable.Repeat("5", 69)) & ","})
        ' As KihonDB_Load sets them: the settings folder ends with a separator.
        form.EsMyDocFolder = root & Path.DirectorySeparatorChar
        form.EsMyDocPlotterFolder = Path.Combine(root, "S1")
        ' Each loader is a method invoked by name, in this order, just as the form's load would
        ' fill the grids.
        For Each loader In {"condsetLoad", "jokenLoad", "MyPensLoad", "grdConditionNameLoad"}
            Run(loader)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(root, True)
    End Sub

    Private Function Run(name As String, ParamArray args() As Object) As Object
        ' Reflection writes ByRef parameters back into the args array, which is how Check gets a
        ' check's message.
        Return GetType(KihonDB).GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(form, args)
    End Function

    ''' <summary>Runs a row check as RowValidating does; returns its message, "" when the row passes.</summary>
    Private Function Check(name As String, row As Integer) As String
        Dim args() As Object = {row, ""}
        ' A True result means the row passes, so "" is returned. Otherwise the text the check
        ' stored in args(1) is returned.
        Return If(CBool(Run(name, args)), "", CStr(args(1)))
    End Function

    Private Function Lines(ParamArray parts() As String) As String()
        ' Joins root with the given parts, so Lines("S1", "Conditions.csv") reads
        ' root\S1\Conditions.csv.
        Return File.ReadAllLines(Path.Combine({root}.Concat(parts).ToArray()))
    End Function

    <Fact>
    Public Sub ExitWritesTheFourFilesFromTheGrids()
        ' Column 1 of grid row 1 is the name of pen 2.
        form.grdMyPEN.Item(1, 1).Value = "Flat blade 2"
        Run("EndButton_Click", form.EndButton, EventArgs.Empty)

        Assert.Equal({"PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT,DIAMETER,VCUTMINLENGTH", "1,TestBlade,0,0,0,0,0,0", "2,Flat blade 2,0,0.3,1,1,0,0", "3,V blade,1,0.5,2,2,3,10"}, Lines("MyPens.csv"))
        ' Saving drops the trailing comma the loaded rows had: "1,Paper," is written back as
        ' "1,Paper".
        Assert.Equal({"CONDNO,CONDNAME", "1,Paper", "2,Cardboard"}, Lines("S1", "OutputConditionNameData.csv"))
        Assert.Equal({"1,1,1,2,100,0,200,1,0,0,0,0,0", "2,1,1,3,150,1,250,2,0,0,0,0,0"}, Lines("S1", "Conditions.csv").Skip(1))
        Dim condSet = Lines("S1", "MyCondSet.csv")
        ' The header keeps its 70 fields, and condition 2's 69 fives come back without the
        ' trailing comma.
        Assert.Equal(70, condSet(0).Split(","c).Length)
        Assert.Equal("2," & String.Join(",", Enumerable.Repeat("5", 69)), condSet(2))
    End Sub

    <Theory>
    <InlineData("abc", "Blade", "str1010")>
    <InlineData("0", "Blade", "str1009")>
    <InlineData("2", "Blade", "str1008")>
    <InlineData("9", "", "str1002")>
    <InlineData("9", "   ", "str318")>
    <InlineData("9", "a/b", "str314")>
    <InlineData("9", "x", "str317")>
    <InlineData("9", "Flat blade", "str306")>
    Public Sub PenRowCheckRejects(id As String, name As String, message As String)
        ' InlineData cannot build a long string, so the marker "x" is swapped for 101 x's.
        If name = "x" Then name = New String("x"c, 101)
        ' Grid row 2 is pen 3. An id of "2" collides with pen 2, while "9" is free, so those cases
        ' reach the name checks.
        form.grdMyPEN.Item(0, 2).Value = id
        form.grdMyPEN.Item(1, 2).Value = name
        ' StartsWith allows the check to append more text after the resource message.
        Assert.StartsWith(R.ResourceManager.GetString(message, R.Culture), Check("grdMyPEN_LineCheck", 2))
    End Sub

    <Theory>
    <InlineData("", "str302")>
    <InlineData("Paper", "str303")>
    Public Sub ConditionNameCheckRejects(name As String, message As String)
        ' Row 1 is Cardboard. An empty name gives str302, and "Paper" repeats row 0's name, giving
        ' str303.
        form.grdCutConditionName.Item(1, 1).Value = name
        Assert.StartsWith(R.ResourceManager.GetString(message, R.Culture), Check("CutConditionNameLineCheck", 1))
    End Sub

    <Fact>
    Public Sub ConditionNameCheckRejectsTheReservedName()
        form.grdCutConditionName.Item(1, 1).Value = R.str116
        ' The reserved name str116 gives exactly str319 with nothing appended.
        Assert.Equal(R.str319, Check("CutConditionNameLineCheck", 1))
    End Sub

    <Fact>
    Public Sub NewConditionNumberIsCarriedIntoTheHiddenGrids()
        form.grdCutConditionName.Item(0, 1).Value = "9"
        Assert.Equal("", Check("CutConditionNameLineCheck", 1))
        ' Column 0 of both hidden grids is CONDNO. Condition 2's rows take the new number 9, and
        ' condition 1's rows keep 1.
        Assert.Equal({"1", "9"}, {CStr(form.grdJoken.Item(0, 0).Value), CStr(form.grdJoken.Item(0, 1).Value)})
        Assert.Equal({"1", "9"}, {CStr(form.grdCondSet.Item(0, 0).Value), CStr(form.grdCondSet.Item(0, 1).Value)})
    End Sub

    <Fact>
    Public Sub NewPenNumberIsCarriedIntoTheConditionsAndValuesAreBounded()
        form.grdMyPEN.Item(0, 2).Value = "7"
        form.grdMyPEN.Item(2, 2).Value = "1.8"
        form.grdMyPEN.Item(3, 2).Value = "12.37"
        form.grdMyPEN.Item(4, 2).Value = "-1"
        Assert.Equal("", Check("grdMyPEN_LineCheck", 2))
        ' The check rewrites the values: PENTYPE 1.8 becomes "1", OFFSET 12.37 becomes "10", and
        ' WIDTH -1 becomes "0".
        Assert.Equal({"1", "10", "0"}, {form.grdMyPEN.Item(2, 2).Value, form.grdMyPEN.Item(3, 2).Value, form.grdMyPEN.Item(4, 2).Value})
        ' CUTTERNO (column 3) followed pen 3 to 7; pen 2 stayed.
        Assert.Equal({"2", "7"}, {CStr(form.grdJoken.Item(3, 0).Value), CStr(form.grdJoken.Item(3, 1).Value)})
    End Sub

    <Fact>
    Public Sub ConditionNumberChangedAfterAMoveCarriesItsOwnRows()
        form.grdCutConditionName.Rows(1).Selected = True
        ' Moving the selected Cardboard row up puts it in grid row 0, so the number changed next
        ' belongs to condition 2, not to row 0's former condition.
        Run("CutConditionName_Up_Button_Click", form.CutConditionName_Up_Button, EventArgs.Empty)
        form.grdCutConditionName.Item(0, 0).Value = "9"
        Assert.Equal("", Check("CutConditionNameLineCheck", 0))
        ' Cardboard (2) moved to the top and became 9; Paper's rows keep 1.
        Assert.Equal({"1", "9"}, {CStr(form.grdJoken.Item(0, 0).Value), CStr(form.grdJoken.Item(0, 1).Value)})
        Assert.Equal({"1", "9"}, {CStr(form.grdCondSet.Item(0, 0).Value), CStr(form.grdCondSet.Item(0, 1).Value)})
    End Sub

    <Fact>
    Public Sub AnEmptyPenFileLeavesTheConditionNamesLoading()
        ' An empty pen file must not stop grdConditionNameLoad, which still fills both names.
        File.WriteAllText(Path.Combine(root, "MyPens.csv"), "")
        Run("MyPensLoad")
        Run("grdConditionNameLoad")
        Assert.Equal({"Paper", "Cardboard"}, {CStr(form.grdCutConditionName.Item(1, 0).Value), CStr(form.grdCutConditionName.Item(1, 1).Value)})
    End Sub
End Class
