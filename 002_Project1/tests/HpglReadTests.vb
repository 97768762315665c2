Imports Project1

''' <summary>
''' HPGL reading (HPGLBase.hpglread, as fhview calls it) of a plotter file whose pen-up commands carry
''' no coordinates, as real files and the program's own output ("PU;") have them.
''' </summary>
Public Class HpglReadTests
    <Fact>
    Public Sub BarePenUp_LeavesThePenWhereItIs()
        ReadHpgl("IN;SP1;PU;PD2000,0;PU;PD2000,1200;PU;SP0;",
                 Sub()
                     Assert.Equal(2, DXF_m.iReadcount)
                     ' After the last bare PU the pen is still at the end of the second line (2000 * 0.025, 1200 * 0.025).
                     Assert.Equal({50.0F, 30.0F}, {DXF_m.Databuff1.X1, DXF_m.Databuff1.Y1})
                 End Sub)
    End Sub

    <Fact>
    Public Sub LastCommandWithoutSemicolon_IsStillRead()
        ' The final PD, with no ";" after it, still ends the second line.
        ReadHpgl("IN;SP1;PU0,0;PD2000,0;PD2000,1200", Sub() Assert.Equal(2, DXF_m.iReadcount))
    End Sub

    ''' <summary>Reads text as an HPGL file into a fresh drawing memory; check runs once the read has succeeded.</summary>
    Private Shared Sub ReadHpgl(ByVal text As String, ByVal check As Action)
        ReDim debug_m.Etmemory(0)
        ReDim M_main.jele3(0)
        debug_m.Eizumenid = 0
        M_main.First_M_set(debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, &H100000), &H100000)
        DXF_m.iReadcount = 0
        M_main.HPGLJIKKOU = True
        DXF_m.NextData = True       ' a failed read then returns False without its message box
        Dim f = IO.Path.GetTempFileName()
        IO.File.WriteAllText(f, text)
        Try
            Assert.True((New HPGLBase).hpglread(f))
            check()
        Finally
            DXF_m.NextData = False
            M_main.HPGLJIKKOU = False
            IO.File.Delete(f)
            debug_m.GlobalFree(debug_m.Etmemory(0).Som)
        End Try
    End Sub
End Class
