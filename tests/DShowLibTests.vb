Imports Xunit
Imports DShowLib

' DShowLib against the DirectShow stand-in (stubs/DirectShow): one camera, "USB Video Device",
' whose generated frame has colour bars (white first) over the upper three quarters and a dark
' band below.
Public Class DShowLibTests

    <Fact>
    Public Sub EnumFiltersListsTheCameraUnderVideoInputDevices()
        Dim filters = DSUtility.EnumFilters(DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory)
        Assert.Equal({"USB Video Device"}, filters.Select(Function(f) f.Name).ToArray())
    End Sub

    <Fact>
    Public Sub SnapshotIsAnUprightBitmapOfTheSelectedFrameSize()
        Dim capture As New DSUSampleGrabber.FrameCapture()
        Try
            capture.CreateGraph(0, 320, 240)
            capture.CaptureStart()
            Assert.True(capture.GetCurrentBuffer(3000) > 0)
            Using bmp = capture.QueryFrameBitmap()
                Assert.Equal(New Size(320, 240), bmp.Size)
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(0, 0).ToArgb())
                Assert.Equal(Color.FromArgb(40, 40, 40).ToArgb(), bmp.GetPixel(0, 239).ToArgb())
            End Using
        Finally
            capture.Release()
        End Try
    End Sub

    <Fact>
    Public Sub CreateGraphForAMissingCameraThrowsDSException()
        Dim capture As New DSUSampleGrabber.FrameCapture()
        Assert.Throws(Of DSUtilityException.DSException)(Sub() capture.CreateGraph(1))
        Assert.Null(capture.Graph)
        ' Without a graph no frame can come, and the caller is told so.
        Assert.Throws(Of DSUtilityException.DSException)(Sub() capture.CaptureStart())
    End Sub

    <Fact>
    Public Sub FileGraphLoopsUntilTheOnLoopHandlerStopsIt()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".avi")
        Try
            ' Half a second from the camera, through the AVI writer.
            Dim graph = DSUtility.CreateNewGraph()
            Dim camera = DSUtility.AddFilter(graph, DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory, 0, "CAMERA")
            Dim mux As New DSInterface.AviDest()
            Dim writer As New DSInterface.FileWriter()
            writer.SetFileName(file, Nothing)
            graph.AddFilter(mux, "AVI Mux")
            graph.AddFilter(writer, "File Writer")
            graph.Connect(DSUtility.FindPin(camera, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT), DSUtility.FindPin(mux, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT))
            graph.Connect(DSUtility.FindPin(mux, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT), DSUtility.FindPin(writer, 0, DSConst.PIN_DIRECTION.PINDIR_INPUT))
            DSUtilityPlay.GraphPlay(graph)
            Threading.Thread.Sleep(500)
            DSUtility.ReleaseInstance(graph)

            Dim capture As New DSUSampleGrabber.FrameCapture()
            Dim loops As New List(Of Integer)
            AddHandler capture.OnLoop, Sub(count As Integer, ByRef playStop As Boolean)
                                           SyncLock loops
                                               loops.Add(count)
                                           End SyncLock
                                           playStop = (count = 2)
                                       End Sub
            capture.CreateGraph(file)
            capture.CaptureStart()
            Threading.SpinWait.SpinUntil(Function() loops.Count >= 2, 10000)
            ' One more pass would have ended by now had the loop gone on.
            Threading.Thread.Sleep(1500)
            capture.Release()
            Assert.Equal({1, 2}, loops.ToArray())
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
