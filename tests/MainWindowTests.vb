Imports RoutePlanner

''' <summary>
''' The main window's own jobs, run through its handlers on its default instance.
''' </summary>
Public Class MainWindowTests
    ''' <summary>
    ''' Shows the main window (its Load runs) and imports the route file through File > Import.
    ''' </summary>
    Private Shared Function Opened(ByVal route As String) As frmMain
        Dim frm As frmMain = Global.RoutePlanner.My.MyProject.Forms.frmMain
        Answering(Sub() frm.Show())
        Answering(Sub() Click(frm, "tsItemImport_Click"), FileAnswer(route))
        Return frm
    End Function

    <Fact>
    Public Sub StartWritesTheDefaultSettingsThenReadsThem()
        OnUiThread(Sub()
                       Dim dir As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location)
                       File.Delete(IO.Path.Combine(dir, "defaults.rpcfg"))
                       Dim frm As frmMain = Global.RoutePlanner.My.MyProject.Forms.frmMain
                       ' The runner's own arguments reach the window as a route file it cannot parse.
                       Assert.Equal({"Error in parsing the file."}, Answering(Sub() frm.Show()))
                       Assert.StartsWith("Route Planner v.", frm.Text)
                       Assert.NotNull(frm.Icon)
                       Assert.True(IO.Directory.Exists(IO.Path.Combine(dir, "rpcfg")) And IO.Directory.Exists(IO.Path.Combine(dir, "crs")))
                       Dim gf, gr, ef, er As KPprop, tp As RTEprop
                       Assert.True(OtherFunctions.LoadConf(IO.Path.Combine(dir, "defaults.rpcfg"), gf, gr, ef, er, tp))
                       Assert.Equal(500, gf.Interval)
                       Assert.Equal(ColorNames.Red, er.Color)
                       Assert.Equal(MarkType.Circle, tp.ShapeType)
                       Assert.Equal(gf.Offset, Field(Of KPprop)(frm, "FwdKPprop").Offset)
                       frm.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub ImportRoutePointsLoadsDrawsAndListsTheKPs()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       Assert.True(Field(Of Class_Route)(frm, "ActiveRoute").IsRouteLoaded)
                       Assert.Equal(4415, Field(Of RoutePointInfo())(frm, "GFKPlist").Length)
                       Assert.NotNull(frm.dwgPanel.BackgroundImage)
                       Assert.True(frm.tsItemExpTxt.Enabled)
                       Assert.Equal({"Error in parsing the file."}, Answering(Sub() Click(frm, "tsItemImport_Click"), FileAnswer(TempFile("no route here"))))
                       frm.Close()
                   End Sub)
    End Sub
End Class
