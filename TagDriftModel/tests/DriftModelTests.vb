Imports System.IO
Imports Tag.DriftModel
Imports Xunit

Public Class DriftModelTests

    ' A small spectrum: 20, 100 and 300 um droplets.
    Private Shared Function SmallNozzle() As NozzleData
        Dim nozzle As New NozzleData With {.NozzleType = "test fan", .Q = 0.00002F, .SSFx = 0.6F, .SSFy = 0.6F,
            .Lpx = 0.35F, .Lpy = 0.35F, .C1 = 0.96F, .C2 = 0.087F, .Vl0 = 20, .r0 = 0.02F, .RHOl = 1000}
        ' The percentage volumes 10, 40 and 50 add up to 100, so the whole spray volume is spread
        ' over these three classes.
        nozzle.Bins.Add(New DropletBin(20, 10, 5))
        nozzle.Bins.Add(New DropletBin(100, 40, 10))
        nozzle.Bins.Add(New DropletBin(300, 50, 15))
        Return nozzle
    End Function

    Private Shared Function SmallModel() As DriftModel
        ' Only dropmax is set here. Every other field keeps whatever value the constructor gives
        ' it.
        Return New DriftModel With {.dropmax = 20}
    End Function

    <Fact>
    Public Sub VerticalProfileHasGroundDepositAndAirborneSprayDownwind()
        Dim model As DriftModel = SmallModel()
        Dim nozzle As NozzleData = SmallNozzle()
        Dim env As New Environment()
        Dim profile As New VerticalProfile()
        Dim stages As New List(Of String)
        Dim last As ModelEventArgs = Nothing
        ' Each distinct message is recorded once, in the order it first appears. The last event is
        ' kept so that the final percentage can be checked.
        AddHandler model.progress, Sub(sender As Object, e As ModelEventArgs)
                                       If Not stages.Contains(e.message) Then stages.Add(e.message)
                                       last = e
                                   End Sub
        model.StartSimulation(nozzle, env, profile)
        Dim vals(,) As Single = model.CalculateVerticalProfile()

        ' The exact order of messages is compared, so adding or reordering a progress stage makes
        ' this test fail.
        Assert.Equal({"Simulating mid nozzle", "Simulating summed nozzles", "Simulating nozzles 1-3", "Done"}, stages)
        Assert.Equal(100, last.percentage)
        ' With the default np2 = 10 and nh = 10, the result must be indexed 0..11 by position and
        ' 0..12 by height.
        Assert.Equal(profile.np2 + 1, vals.GetUpperBound(0))
        Assert.Equal(profile.nh + 2, vals.GetUpperBound(1))
        Assert.True(vals(0, 0) > 0, "ground deposit under the boom")
        Dim airborne As Single = 0
        ' The sum skips pole 0 and height 0, so it counts only spray above the ground at the
        ' downwind poles.
        For p As Integer = 1 To profile.np2
            For h As Integer = 1 To profile.nh + 1
                airborne += vals(p, h)
            Next
        Next
        Assert.True(airborne > 0, "airborne spray at the downwind poles")

        ' A fixed seed: the same inputs give the same profile.
        model.StartSimulation(nozzle, env, profile)
        ' Assert.Equal compares the arrays element by element, so any difference between the two
        ' runs makes it fail.
        Assert.Equal(vals, model.CalculateVerticalProfile())
    End Sub

    <Fact>
    Public Sub DropletsEvaporatingBelowHalfTheFirstSizeStayInTheFirstSize()
        ' The first bin's midpoint (50 um) is over 2 * mds, so its droplets can shrink below half of it.
        Dim nozzle As NozzleData = SmallNozzle()
        nozzle.Bins.Clear()
        ' This replaces the three bins of SmallNozzle. The percentages 20, 40 and 40 still add up
        ' to 100.
        nozzle.Bins.Add(New DropletBin(50, 20, 5))
        nozzle.Bins.Add(New DropletBin(150, 40, 10))
        nozzle.Bins.Add(New DropletBin(250, 40, 15))
        Dim model As New DriftModel With {.dropmax = 40}
        Dim profile As New VerticalProfile()
        model.StartSimulation(nozzle, New Environment(), profile)
        Dim vals(,) As Single = model.CalculateVerticalProfile()

        Assert.True(vals(0, 0) > 0, "ground deposit under the boom")
        For p As Integer = 1 To profile.np2
            For h As Integer = 0 To profile.nh + 1
                ' Or evaluates both tests. A NaN or infinite value fails with its pole and height
                ' in the message.
                Assert.False(Single.IsNaN(vals(p, h)) Or Single.IsInfinity(vals(p, h)), $"pole {p}, height {h}")
            Next
        Next
    End Sub

    <Fact>
    Public Sub AreaProfileGivesVolumeAndMedianDiameterWhereSprayLanded()
        Dim model As New DriftModel With {.dropmax = 40}
        ' This gives 10 cells of 0.5 m and 5 height bins of 0.2 m, tracked to 10 m downwind.
        Dim area As New AreaProfile With {.nh = 5, .nxvals = 10, .hint = 0.2F, .xint = 0.5F, .dist = 10}
        Dim vol(,) As Single = Nothing
        Dim d50(,) As Single = Nothing
        model.StartSimulation(SmallNozzle(), New Environment(), area)
        ' Both arrays go in as Nothing, so the assertions below rely on CalculateAreaProfile
        ' assigning them.
        model.CalculateAreaProfile(vol, d50)

        Assert.True(vol(0, 0) > 0)
        ' The volume median lies within the spectrum: above the first bin's edge, below the last.
        Assert.InRange(d50(0, 0), 40.0F, 400.0F)
        ' Cell (1, 1) is expected to receive no volume, and its median diameter is then reported
        ' as zero.
        Assert.Equal(0.0F, vol(1, 1))
        Assert.Equal(0.0F, d50(1, 1))

        ' Droplets leaving the nozzle box walk on over taller vegetation downwind; the next droplet
        ' still starts in the wind over the crop, so what lands in the box is the same.
        Dim landed As Single = vol(0, 0)
        ' Only Vh and Gh change between the two runs. The volume in cell (0, 0) must match the
        ' first run exactly.
        model.StartSimulation(SmallNozzle(), New Environment With {.Vh = 2, .Gh = 2}, area)
        model.CalculateAreaProfile(vol, d50)
        Assert.Equal(landed, vol(0, 0))
    End Sub

    <Fact>
    Public Sub CancellingFromTheProgressHandlerEndsTheRun()
        Dim model As DriftModel = SmallModel()
        Dim messages As New List(Of String)
        ' The handler asks to cancel on the very first event it sees.
        AddHandler model.progress, Sub(sender As Object, e As ModelEventArgs)
                                       messages.Add(e.message)
                                       e.cancel = True
                                   End Sub
        model.StartSimulation(SmallNozzle(), New Environment(), New VerticalProfile())
        ' A single message means StartSimulation raised no further progress after the first
        ' cancel.
        Assert.Equal({"Simulating mid nozzle"}, messages)
    End Sub

    <Fact>
    Public Sub LibrarySavedAndOpenedGivesTheSameNozzle()
        ' GetTempFileName creates an empty file. Save opens it with FileMode.Create, which
        ' overwrites it.
        Dim file As String = Path.GetTempFileName()
        Try
            Dim library As New LibraryData With {.Model = SmallModel(), .Nozzle = SmallNozzle()}
            library.Save(file)
            Dim opened As LibraryData = LibraryData.Open(file)

            Assert.Equal("test fan", opened.Nozzle.NozzleType)
            Assert.Equal(0.00002F, opened.Nozzle.Q)
            Assert.Equal(3, opened.Nozzle.NSizes)
            Assert.Equal(100.0F, opened.Nozzle.Bins(1).Size)
            Assert.Equal(50.0F, opened.Nozzle.Bins(2).PercentageVolume)
            Assert.Equal(15.0F, opened.Nozzle.Bins(2).MeanVelocity)
            Assert.Equal(20, opened.Model.dropmax)
        Finally
            ' The File class is qualified in full because the local variable file hides it.
            ' Finally removes the temporary file even when an assertion fails.
            System.IO.File.Delete(file)
        End Try
    End Sub

End Class
