Imports System.Windows.Forms
Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up and drawing: a 10 mm square and a line, 50 x 10 mm, not
''' grouped). Edit > array copy through its menu item and dialog, answered from a timer while the
''' dialog waits as a user would.
''' </summary>
Partial Public Class MenuEditTests
    <Fact>
    Public Sub ArrayCopyRefusesUngroupedShapesThenCopiesAGroup()
        Dim before = Lines()
        Dim shown = ArrayCopy(Nothing)
        Assert.Equal({Project1.My.Resources.str1286}, shown)
        Assert.Equal(before, Lines())

        main.selectall_edit_menu.PerformClick()
        main.group_edit_menu.PerformClick()
        ' Row start (100, 50); 2 copies a row, 5 mm apart upward; the row 2 times, 5 mm apart rightward.
        shown = ArrayCopy(Sub(d)
                              d.ofset_x.Text = "100" : d.ofset_y.Text = "50"
                              d.fukusha_count1.Text = "2" : d.span_xy.Text = "5"
                              d.fukusha_count2.Text = "2" : d.span_x.Text = "5"
                              d.Command1.PerformClick()
                          End Sub)
        Assert.Empty(shown)
        Dim starts = Lines().Where(Function(l) l(2) - l(0) = 10 AndAlso l(3) = l(1)).Select(Function(l) (Math.Round(l(0)), Math.Round(l(1))))
        Assert.Equal({(100.0, 50.0), (100.0, 65.0), (155.0, 50.0), (155.0, 65.0)}, starts.OrderBy(Function(p) p).ToArray())
        Assert.Equal(20, Lines().Count)
    End Sub

    ''' <summary>Runs array copy from the menu; fill answers its dialog, and every message box shown is
    ''' closed and its text returned.</summary>
    Private Shared Function ArrayCopy(fill As Action(Of HaichiSettei)) As List(Of String)
        Dim shown As New List(Of String)
        Dim started = Stopwatch.StartNew()
        Using tm As New Timer With {.Interval = 150}
            AddHandler tm.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            shown.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                                            f.Close()
                                        ElseIf TypeOf f Is HaichiSettei AndAlso f.Visible Then
                                            If fill IsNot Nothing AndAlso started.ElapsedMilliseconds < 20000 Then fill(DirectCast(f, HaichiSettei)) Else f.Close()
                                            fill = Nothing
                                        End If
                                    Next
                                End Sub
            tm.Start()
            main.hairetu_copy_edit_menu.PerformClick()
        End Using
        Return shown
    End Function
End Class
