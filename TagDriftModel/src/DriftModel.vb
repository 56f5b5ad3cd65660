' Simulates spray droplets released from a row of nozzles and counts where they cross vertical
' collectors or a height-by-distance grid, then turns those counts into volume-flux and
' median-diameter tables. Each StartSimulation overload stores the nozzle, environment and profile
' objects, picks the output mode and runs doSimulation. doSimulation derives sizes and jet
' constants, sizes the tally arrays and fires each droplet through track_droplet. track_droplet
' steps a droplet through the nozzle jet and then as a random walk in the wind, calling
' checkoutput to record crossings. Nearly all working values are class fields shared between these
' methods, so the phase flags and per-droplet fields must be set before each track_droplet call;
' CalculateVerticalProfile or CalculateAreaProfile reads the counts left by the last run.
Imports System.Xml.Serialization

Public Class DriftModel

    ''' <summary>
    ''' Multiplies Vl0 * r0 inside the jet-speed formula in calcvels.
    ''' </summary>
    Public beta As Single = 1
    ''' <summary>
    ''' Fraction of Ch: once zabove falls below Ch * gamma, the near-nozzle stage ends and
    ''' checkoutput treats the droplet as landed.
    ''' </summary>
    Public gamma As Single = 0.5
    ''' <summary>
    ''' Droplets released per size class and per elevation angle; it is also a divisor when counts
    ''' are turned into fluxes.
    ''' </summary>
    Public dropmax As Integer = 1000
    ''' <summary>
    ''' Half-width in y of the region in which track_droplet keeps a droplet in its near-nozzle
    ''' stage.
    ''' </summary>
    Public ybox As Single = 0.5
    Public Nangles1 As Short = 11
    ''' <summary>
    ''' Number of elevation angles, spread evenly from -C2 to C2; a value of 1 releases only at
    ''' angle 0.
    ''' </summary>
    Public Nangles2 As Short = 5
    Public Version As String = 5.0
    ''' <summary>
    ''' Evaporation limits in track_droplet: a droplet shrinks only while diam exceeds mds and its
    ''' volume share (diam / dropsize)^3 exceeds mdv, and its walk ends once diam falls below mds.
    ''' </summary>
    Public mdv As Single = 0.1
    Public mds As Single = 0.00001
    ''' <summary>
    ''' Derived from Ws3m with the same log profile calcwind uses, first over Ch and then at each
    ''' walk step over the surface under the droplet.
    ''' </summary>
    <XmlIgnore()> Public Ustar As Single
    ''' <summary>
    ''' Indexed 1 to NSizes; slot 0 is never filled.
    ''' </summary>
    <XmlIgnore()> Public dropsize(150) As Single
    <XmlIgnore()> Public fracvol(150) As Single
    ''' <summary>
    ''' Vertical-mode tallies indexed (height bin, pole, size): bin 0 is ground deposit, bins 1 to
    ''' nh are hint-tall bands, nh + 1 is everything higher, and pole 0 takes ground hits before the
    ''' first collector.
    ''' </summary>
    <XmlIgnore()> Public line(,,) As Single
    <XmlIgnore()> Public area(,,) As Integer
    ''' <summary>
    ''' Spacing of the output poles, maxpd / np2.
    ''' </summary>
    <XmlIgnore()> Public pint As Single
    ''' <summary>
    ''' Height of one output bin.
    ''' </summary>
    <XmlIgnore()> Public hint As Single
    ''' <summary>
    ''' Raised by checkProgress; a handler that sets cancel on the arguments stops doSimulation at
    ''' its next checkpoint.
    ''' </summary>
    Event progress As EventHandler(Of ModelEventArgs)

    Const g As Single = 9.81
    Dim viscair As Single = 0.000018325
    ''' <summary>
    ''' Used only in the above-surface sigmaw and Tl formulas of the random walk.
    ''' </summary>
    Const L As Integer = -1000
    Const RHOa As Single = 1.293


    Dim envData As Environment
    Dim nozData As NozzleData
    Dim vertProfile As VerticalProfile
    Dim areaProfile As AreaProfile
    
    Dim rand As Boolean
    ''' <summary>
    ''' x limits of the nozzle's box in the near-nozzle stage; the stage runs while relx stays
    ''' within twice these values. zcross is s * cos(psi) / tan(C1) and chooses the SFy branches in
    ''' calcscalefactor.
    ''' </summary>
    Dim xboxp, xboxm, zcross As Single
    Dim Vxtot, Vytot, Vztot, Ws, zrough, sigmau, sigmav, sigmaw, sigmay As Single
    Dim initvel(150) As Single
    Dim dend(150) As Single
    Dim Ndrops(150) As Long

    ''' <summary>
    ''' SFx and SFy scale the crosswind inside the jet (set by calcscalefactor); CVxtot, CVytot,
    ''' CVztot are the crosswind components from calcwind; AV is derived from Q, Fs and s.
    ''' </summary>
    Dim SFx, SFy, SFz, AV, CVxtot, CVytot, CVztot As Single
    ''' <summary>
    ''' Jet constants from calculateDerivedVariables that shape the decay of jet speed with distance
    ''' in calcvels.
    ''' </summary>
    Dim Kk, lamda As Single

    Dim dropangle1, dropangle2 As Single
    Dim dropnum As Integer

    Dim nozzlenum As Integer
    Dim dropsofar As Integer
    Dim dropx, dropy, dropz, newdropx, newdropy As Double
    Dim dropvx, dropvy, dropvz, dropvu, dropvv As Double
    Dim diam, fvel, n1 As Single

    ''' <summary>
    ''' pflag is the last pole already credited for the current droplet, so later credits move only
    ''' forward; kendsize is the size class the droplet counts toward after evaporation.
    ''' </summary>
    Dim pflag, kpole, khbin, khbinf, kxbin, ksize, kendsize As Integer
    ''' <summary>
    ''' Phase flags: 0 not started, 1 running, 2 finished; checkoutput and track_droplet branch on
    ''' whichever one is 1.
    ''' </summary>
    Dim sumflag, midflag, endflag, kd, ka2 As Integer
    Dim dnum As Long

    Dim zabove As Single
    Dim delt, st, tp, t, dmicron As Double
    Dim count, count2, nozcount As Long
    Dim svx, svy, svz, Re, dvx, dvy, dvz, dvu, dvv As Double
    Dim vax, vay, vaz, vau, vav As Single
    Dim random1, random2, random3, random4 As Double
    Dim relx, rely As Double
    Dim sprx, spry As Single
    Dim eta1, eta2, eta3, gammau, gammav, ru, rv, sigmaw1, sigmaw2, Tl, alph, vs As Double

    Dim vavm, vaum, vazm As Single

    Dim aconst, bconst, cconst, cfac, gfactor, genh As Single

    Dim prng As Random
    Dim blReturn2 As Boolean

    ''' <summary>
    ''' 1 when there is a single nozzle, 3 for the first of several, 2 for the others and for the
    ''' mid nozzle; calcvels, calcscalefactor and track_droplet change geometry by it.
    ''' </summary>
    Dim whchnozdisp As Short
    ''' <summary>
    ''' Filled at indices 1 to 3 by calcvmds with the diameters at 10, 50 and 90 percent cumulative
    ''' volume.
    ''' </summary>
    Dim vmd(3) As Single

    ''' <summary>
    ''' polef holds one pole per nozzle, s apart, for the mid-nozzle tallies in linef; pole holds
    ''' the evenly spaced output poles.
    ''' </summary>
    Dim polef() As Single
    Dim pole() As Single
    Dim linef(,,) As Single
    ''' <summary>
    ''' Set to 1 to end the random walk of the current droplet.
    ''' </summary>
    Dim stopflag As Short

    ''' <summary>
    ''' Width of the ground collector centred on each pole, and the ground-bin width in
    ''' CalculateVerticalProfile.
    ''' </summary>
    Dim paper As Single
    ''' <summary>
    ''' 1 for a vertical profile, 2 for an area grid; fixed by the StartSimulation overload used.
    ''' </summary>
    Dim outputflag As Integer
    Dim nh As Integer
    Dim maxsh, xmax As Single
    ''' <summary>
    ''' Vertical-profile run. Bin height is maxsh / nh, so maxsh 2 and nh 20 give hint 0.1. The
    ''' whole simulation runs before this returns; results are read afterwards with
    ''' CalculateVerticalProfile.
    ''' </summary>
    Public Sub StartSimulation(ByRef nozzles As NozzleData, ByRef variables As Environment, ByRef profile As VerticalProfile)
        nozData = nozzles
        envData = variables
        vertProfile = profile
        areaProfile = New AreaProfile
        outputflag = 1
        nh = profile.nh
        maxsh = profile.maxsh
        hint = maxsh / nh
        doSimulation()
    End Sub

    ''' <summary>
    ''' Area-grid run: here hint comes from the profile and maxsh is derived from it, and xmax is
    ''' half the grid width, nxvals * xint / 2.
    ''' </summary>
    Public Sub StartSimulation(ByRef nozzles As NozzleData, ByRef variables As Environment, ByRef profile As AreaProfile)

        nozData = nozzles
        envData = variables
        areaProfile = profile
        ' A blank VerticalProfile is created because add_all_nozzles reads vertProfile.np in both
        ' modes.
        vertProfile = New VerticalProfile
        outputflag = 2
     
        nh = profile.nh
        hint = profile.hint
        maxsh = nh * hint
        xmax = profile.nxvals * profile.xint / 2.0
        doSimulation()

    End Sub

    ''' <summary>
    ''' Sets Vxtot, Vytot, Vztot, the air velocity induced by the jets at a point relative to the
    ''' nozzle, with z growing away from it. Inside the fan the speed decays with distance rd as set
    ''' by Kk and lamda; at or beyond 1.01 times C1 or C2 it is 0.5. The cos(a2) factor joins the
    ''' two: a2 reaches pi/2 when alpha equals 1.01 * C1, so vql equals 0.5 at the fan edge,
    ''' matching the outside value.
    ''' </summary>
    Private Sub calcvels(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Dim alpha, betaAngle, vq1, vql, vr1, vrl, vr, prev, vpe, rd, a2, q, R As Single

        alpha = Math.Atan(x / z)
        betaAngle = Math.Atan(y / Math.Sqrt(Math.Pow(z, 2) + Math.Pow(x, 2)))
        If Math.Abs(alpha) >= nozData.C1 * 1.01 Or Math.Abs(betaAngle) >= nozData.C2 * 1.01 Then
            vql = 0.5
        Else
            rd = Math.Sqrt(x * x + z * z)
            a2 = Math.PI / (2 * nozData.C1 * 1.01) * alpha
            vql = Math.Sqrt(nozData.Vl0 * nozData.Vl0 * beta * beta * nozData.r0 * nozData.r0 - Kk * nozData.Vl0 * (Math.Exp(-lamda * (rd - nozData.r0)) - 1))
            vql = (((1 / rd) * vql) - 0.5) * Math.Cos(a2) + 0.5
        End If
            vq1 = vql * Math.Cos(alpha * 0.62)
            vr1 = vql * Math.Sin(alpha * 0.62)
            vrl = 0.0
            vr = 0.0
            ' Modes 2 and 3 add the jet of the adjacent nozzle, placed s away along psi on the
            ' side given by the sign of y; mode 3 jumps past this for y >= 0, so only its y < 0
            ' neighbour counts. Outside the neighbour's fan the speed is 0, not 0.5, so the 0.5
            ' base is counted once.
            If whchnozdisp <> 1 Then
                If y >= 0 Then
                    If whchnozdisp = 3 Then GoTo sumVelocities
                    q = x - envData.s * Math.Cos(envData.psi)
                    R = y - envData.s * Math.Sin(envData.psi)
                End If
                If y < 0 Then
                    q = envData.s * Math.Cos(envData.psi) + x
                    R = y + envData.s * Math.Sin(envData.psi)
                End If
                prev = Math.Atan(q / z)
                vpe = Math.Atan(R / Math.Sqrt(z * z + Math.Pow(q, 2)))
                If Math.Abs(prev) > nozData.C1 * 1.01 Or Math.Abs(vpe) > nozData.C2 * 1.01 Then
                    vql = 0.0
                Else
                    rd = Math.Sqrt(q * q + z * z)
                    a2 = Math.PI / (2 * nozData.C1 * 1.01) * prev
                    vql = Math.Sqrt(nozData.Vl0 * nozData.Vl0 * beta * beta * nozData.r0 * nozData.r0 - Kk * nozData.Vl0 * (Math.Exp(-lamda * (rd - nozData.r0)) - 1))
                    vql = (((1 / rd) * vql) - 0.5) * Math.Cos(a2) + 0.5
                End If
                    vrl = vql * Math.Cos(prev * 0.62)
                    vr = vql * Math.Sin(prev * 0.62)
            End If
sumVelocities:
            Vztot = vq1 + vrl
            Vxtot = vr1 + vr
            Vytot = 0.0
            ' Only points with y > 0 get a y component, Fs * (SSFy - 1).
            If y > 0 Then
                Vytot = envData.Fs * (nozData.SSFy - 1)
            End If

    End Sub

    ''' <summary>
    ''' Wind speed Ws at height z over a surface of height veght: above it a log profile with
    ''' displacement 0.63 * veght and roughness 0.1 * veght, below it a sinh-shaped profile scaled
    ''' by vstar. At z = veght the log branch gives Ustar / 0.4 * ln(3.7), about 3.27 * Ustar, while
    ''' the sinh branch approaches vstar = 3.25 * Ustar. The speed is split into components by delta
    ''' - psi.
    ''' </summary>
    Private Sub calcwind(ByVal z As Single, ByVal veght As Single)
        Dim attenuation, vstar As Single
        attenuation = 3.0
        vstar = Ustar * 1.3 / 0.4
        If z < veght Then
            Ws = vstar * (Math.Sinh(attenuation * z / veght) / Math.Sinh(attenuation)) ^ 0.5
        Else
            Ws = Ustar / 0.4 * Math.Log((z - 0.63 * veght) / (0.1 * veght))
        End If
        CVytot = Ws * Math.Cos(envData.delta - envData.psi)
        CVxtot = Ws * Math.Sin(envData.delta - envData.psi)
        CVztot = 0.0
    End Sub

    ''' <summary>
    ''' Sets SFy and SFx, which scale the crosswind CVytot and CVxtot in track_droplet. SFy is 0
    ''' inside the fan closer than Lpy to the nozzle and SSFy elsewhere; SFx grows linearly with
    ''' depth up to Lpx, e.g. Lpx 0.4 and z 0.1 give 0.25 * SSFx. The local beta here hides the
    ''' field of the same name.
    ''' </summary>
    Private Sub calcscalefactor(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        Dim alpha, beta, zrouty As Single

        alpha = Math.Atan(x / z)
        beta = Math.Atan(y / Math.Sqrt(z * z + x * x))
        zrouty = Math.Sqrt(x * x + z * z)


        If whchnozdisp = 1 Or (whchnozdisp = 2 And alpha > 0.0) Then

            If Math.Abs(alpha) < nozData.C1 * 1.01 And zrouty < nozData.Lpy Then
                SFy = 0.0
            Else
                SFy = nozData.SSFy
            End If
        Else

            If zcross < nozData.Lpy Then
                If z < zcross And Math.Abs(alpha) >= nozData.C1 * 1.01 Then
                    SFy = nozData.SSFy
                ElseIf z < zcross And Math.Abs(alpha) < nozData.C1 * 1.01 Then
                    SFy = 0.0
                ElseIf z >= zcross And z < nozData.Lpy Then
                    SFy = 0.0
                ElseIf z >= nozData.Lpy Then
                    SFy = nozData.SSFy
                End If
            End If
            ' When zrouty is at least Lpy but z is below Lpy, no branch here assigns, so SFy keeps
            ' its value from the previous call.
            If zcross >= nozData.Lpy Then
                If zrouty < nozData.Lpy And Math.Abs(alpha) >= nozData.C1 * 1.01 Then
                    SFy = nozData.SSFy
                ElseIf zrouty < nozData.Lpy And Math.Abs(alpha) < nozData.C1 * 1.01 Then
                    SFy = 0.0
                ElseIf z >= nozData.Lpy Then
                    SFy = nozData.SSFy
                End If
            End If
        End If
        If (whchnozdisp = 1) Then
            If Math.Abs(alpha) < nozData.C1 * 1.01 And Math.Abs(beta) < nozData.C2 * 1.01 And z < nozData.Lpx Then
                SFx = nozData.SSFx * z / nozData.Lpx
            Else
                SFx = nozData.SSFx
            End If
        End If
        ' Modes 2 and 3 set SFx by depth alone, whatever the angle.
        If whchnozdisp = 2 Or whchnozdisp = 3 Then
            If z < nozData.Lpx Then
                SFx = nozData.SSFx * z / nozData.Lpx
            Else
                SFx = nozData.SSFx
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns standard normal deviates from prng by the polar form of the Box-Muller method: each
    ''' accepted point in the unit disc yields two values, the second cached in nextGauss and
    ''' returned on the next call, with blReturn2 toggling between the two. Resetting blReturn2
    ''' forces a fresh pair.
    ''' </summary>
    Private Function GetGausse() As Double
        Static nextGauss As Double
        Dim v1, v2, w As Double
        If (blReturn2) Then
            GetGausse = nextGauss
        Else
            w = 2
            Do While (w >= 1)
                v1 = 2 * prng.NextDouble() - 1
                v2 = 2 * prng.NextDouble() - 1
                w = v1 * v1 + v2 * v2
            Loop
            w = Math.Sqrt(-2 * Math.Log(w) / w)
            GetGausse = v1 * w
            nextGauss = v2 * w
        End If
        blReturn2 = Not blReturn2
    End Function

    ''' <summary>
    ''' Copies the Bins table into 1-based arrays: sizes divided by 10^6, volume percentages to
    ''' fractions, launch speeds as MeanVelocity scaled by C1 / sin(C1). dend is the upper edge of
    ''' each class, mirrored about the class size from the previous edge: sizes 50 and 150 give
    ''' edges 100 and 200, times 10^-6.
    ''' </summary>
    Private Sub calculateDropProperties()
        Dim m1 As Short
        For m1 = 0 To nozData.NSizes - 1
            dropsize(m1 + 1) = nozData.Bins(m1).Size / 1000000
            fracvol(m1 + 1) = nozData.Bins(m1).PercentageVolume / 100.0
            initvel(m1 + 1) = nozData.C1 * nozData.Bins(m1).MeanVelocity / Math.Sin(nozData.C1)
            If m1 = 0 Then
                dend(m1 + 1) = dropsize(m1 + 1) * 2
            Else
                dend(m1 + 1) = dropsize(m1 + 1) + (dropsize(m1 + 1) - dend(m1))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sizes the tally arrays for the chosen mode with room for ground bin 0 and overflow bin nh +
    ''' 1. In vertical mode polef puts poles s apart and pole puts np2 + 1 poles evenly up to maxpd;
    ''' maxpd 10 and np2 20 give poles every 0.5, which is also pint.
    ''' </summary>
    Private Sub initialiseOutputs()
        Dim np, ksizes, kx, kh As Short

        If outputflag = 1 Then
            ' The mid-nozzle tallies use one column per nozzle plus column np, which
            ' add_all_nozzles fills with their sum.
            vertProfile.np = envData.Nnozzles
            ReDim linef(nh + 2, vertProfile.np + 1, nozData.NSizes + 1)
            ReDim line(nh + 2, vertProfile.np2 + 1, nozData.NSizes + 1)
            ReDim pole(vertProfile.np2 + 1)
            ReDim polef(vertProfile.np + 1)
            For ksizes = 1 To nozData.NSizes
                For np = 0 To vertProfile.np
                    polef(np) = np * envData.s
                    For kh = 0 To nh + 1
                        linef(kh, np, ksizes) = 0.0
                    Next
                Next
            Next
            For ksizes = 1 To nozData.NSizes
                For np = 0 To vertProfile.np2
                    pole(np) = np * vertProfile.maxpd / vertProfile.np2
                    For kh = 0 To nh + 1
                        line(kh, np, ksizes) = 0.0
                    Next
                Next
            Next

            pint = vertProfile.maxpd / vertProfile.np2
        ElseIf outputflag = 2 Then
            ReDim linef(nh + 2, areaProfile.nxvals + 2, nozData.NSizes + 1)
            ReDim line(nh + 2, areaProfile.nxvals + 2, nozData.NSizes + 1)
            ReDim area(nh + 2, areaProfile.nxvals + 2, nozData.NSizes + 1)
            For ksizes = 1 To nozData.NSizes
                For kx = 0 To areaProfile.nxvals + 1
                    For kh = 0 To nh + 1
                        area(kh, kx, ksizes) = 0
                    Next
                Next
            Next

        End If
        paper = 1.0
    End Sub

    ''' <summary>
    ''' Dmed is the first size class at which the running volume fraction passes one half, e.g.
    ''' fractions 0.2 and 0.4 pick the second class; if it never passes, Dmed stays 0. Dmed sets the
    ''' decay rate lamda, and Kk scales with Q and the density ratio; both feed the jet speed in
    ''' calcvels.
    ''' </summary>
    Private Sub calculateDerivedVariables()
        Dim Dmed As Single
        Dim sss As Single = 3
        Dim sum As Single = 0.0
        Dim kd As Short
        For kd = 1 To nozData.NSizes
            sum += fracvol(kd)
            If sum > 0.5 Then
                Dmed = dropsize(kd)
                Exit For
            End If
        Next
        Kk = nozData.Q / (4 * nozData.C1 * nozData.C2) * (nozData.RHOl / RHOa)
        lamda = 3 * sss / (8 * Dmed) * (RHOa / nozData.RHOl)
        ' Inverts calcwind's log profile at height 3 over a surface of height Ch to get Ustar from
        ' Ws3m.
        Ustar = 0.4 * envData.Ws3m / Math.Log((3 - 0.63 * envData.Ch) / (0.1 * envData.Ch))
        sigmau = 3 * Ustar
        sigmav = 3 * Ustar
        sigmay = sigmav * Math.Sin(envData.delta - envData.psi) + sigmau * Math.Abs(Math.Cos(envData.delta - envData.psi))
        AV = nozData.Q * 10000000 / (envData.Fs * envData.s)
        ' A fixed seed gives the same random walks on every run with the same inputs.
        prng = New Random(6)
        blReturn2 = False
    End Sub

    ''' <summary>
    ''' Runs up to three phases, reporting progress and returning at once when a handler cancels.
    ''' With a vertical profile and more than three nozzles, a mid nozzle's droplets fill per-nozzle
    ''' columns of linef; add_all_nozzles sums them, and the summed phase releases droplets from
    ''' each filled height bin into the wind. The final phase then tracks nozzles 1 to min(Nnozzles,
    ''' 3) one at a time.
    ''' </summary>
    Private Sub doSimulation()
        calculateDropProperties()
        calculateDerivedVariables()
        initialiseOutputs()

        dnum = 0
        midflag = 0
        sumflag = 0
        endflag = 0

        If Not checkProgress("Simulating mid nozzle", 0) Then Return

        ' The mid phase is skipped in area mode or with three or fewer nozzles; midflag then stays
        ' 0, so the summed phase is skipped too.
        If outputflag = 1 And envData.Nnozzles > 3 And midflag = 0 Then
            midflag = 1
            nozzlenum = envData.Nnozzles
            whchnozdisp = 2
            xboxm = -envData.s * Math.Cos(envData.psi) / 2.0
            xboxp = -xboxm
            zcross = envData.s * Math.Cos(envData.psi) / Math.Tan(nozData.C1)
            For ksize = 1 To nozData.NSizes
                For ka2 = 1 To Nangles2
                    If Nangles2 = 1 Then
                        dropangle2 = 0.0
                    Else
                        ' Elevation angles span -C2 to C2 evenly, e.g. -0.2, -0.1, 0, 0.1, 0.2 for
                        ' C2 0.2 and Nangles2 5.
                        dropangle2 = 2 * nozData.C2 * (ka2 - 1) / (Nangles2 - 1) - nozData.C2
                    End If
                    For dropnum = 1 To dropmax
                        rand = False
                        dnum += 1
                        kendsize = ksize
                        diam = dropsize(ksize)
                        If dropnum = 1 Then
                            n1 = 0
                        Else
                            n1 = (dropnum - 1) / (dropmax - 1)
                        End If
                        ' Fan angles step across in dropmax equal steps from just above -C1 to C1:
                        ' with dropmax 1000 and C1 0.5, dropnum 1 gives -0.499 and dropnum 1000
                        ' gives 0.5.
                        dropangle1 = (dropnum * 2) * nozData.C1 / dropmax - nozData.C1
                        ' Each droplet starts on a sphere of radius r0 about the nozzle and moves
                        ' outward at initvel in the same direction, plus the Fs terms set by psi.
                        dropx = nozData.r0 * Math.Sin(dropangle1) * Math.Cos(dropangle2)
                        dropy = nozData.r0 * Math.Sin(dropangle2)
                        dropz = nozData.r0 * Math.Cos(dropangle1) * Math.Cos(dropangle2)
                        dropvx = initvel(ksize) * Math.Sin(dropangle1) * Math.Cos(dropangle2) + envData.Fs * Math.Sin(envData.psi)
                        dropvy = initvel(ksize) * Math.Sin(dropangle2) - envData.Fs * Math.Cos(envData.psi)
                        dropvz = initvel(ksize) * Math.Cos(dropangle1) * Math.Cos(dropangle2)
                        track_droplet()
                    Next
                    ' The percentage is the share of droplets released so far, converted to
                    ' Integer on the call.
                    If Not checkProgress("Simulating mid nozzle", 100 * dnum / (dropmax * nozData.NSizes * Nangles2)) Then Return
                Next
            Next

            midflag = 2
        End If

        Call add_all_nozzles()

        If midflag = 2 Then
            If Not checkProgress("Simulating summed nozzles", 0) Then Return
            sumflag = 1
            dnum = 0
            For khbinf = 1 To nh
                For ksize = 1 To nozData.NSizes
                    If linef(khbinf, vertProfile.np, ksize) > 0.0 Then
                        ' Each filled height bin releases dropmax / 2 droplets, and checkoutput
                        ' weights each by the bin's summed count * 2 / dropmax: a count of 40 with
                        ' dropmax 1000 adds 0.08 per droplet, 40 in total if all 500 land in one
                        ' place.
                        For kd = 1 To dropmax / 2
                            dnum += 1
                            diam = dropsize(ksize)
                            ' Summed-phase droplets start at x = 0 at the bin's height, zabove =
                            ' khbinf * hint, moving at the local wind speed, and rand = True sends
                            ' them straight to the random walk.
                            dropx = 0.0
                            dropy = 0.0
                            dropz = envData.h + envData.Ch - khbinf * hint
                            zabove = envData.h + envData.Ch - dropz
                            Call calcwind(zabove, envData.Ch)

                            dropvu = Ws
                            dropvv = 0.0
                            dropvz = 0.0
                            rand = True

                            track_droplet()
                        Next

                    End If
                    If Not checkProgress("Simulating summed nozzles", 100 * khbinf / nh) Then Return
                Next
            Next

            sumflag = 2
        End If

        dnum = 0
        endflag = 1
        If Not checkProgress("Simulating nozzles 1-3", 0) Then Return
        ' A lone nozzle uses mode 1 with a box of h * tan(C1) each side; the first of several uses
        ' mode 3, bounded at half of s * cos(psi) on the -x side; the others use mode 2, a box s *
        ' cos(psi) wide.
        For nozzlenum = 1 To Math.Min(envData.Nnozzles, 3)
            If nozzlenum = 1 Then
                If envData.Nnozzles = 1 Then
                    whchnozdisp = 1
                Else
                    whchnozdisp = 3
                End If
            Else
                whchnozdisp = 2
            End If
            If whchnozdisp = 1 Then
                xboxm = -envData.h * Math.Tan(nozData.C1)
                xboxp = -xboxm
            ElseIf whchnozdisp = 3 Then
                xboxm = -envData.s * Math.Cos(envData.psi) / 2.0
                xboxp = envData.h * Math.Tan(nozData.C1)
                zcross = envData.s * Math.Cos(envData.psi) / Math.Tan(nozData.C1)
            ElseIf whchnozdisp = 2 Then
                xboxm = -envData.s * Math.Cos(envData.psi) / 2.0
                xboxp = -xboxm
                zcross = envData.s * Math.Cos(envData.psi) / Math.Tan(nozData.C1)
            End If
            For ksize = 1 To nozData.NSizes
                For ka2 = 1 To Nangles2
                    If Nangles2 = 1 Then
                        dropangle2 = 0.0
                    Else
                        dropangle2 = 2 * nozData.C2 * (ka2 - 1) / (Nangles2 - 1) - nozData.C2
                    End If
                    For dropnum = 1 To dropmax
                        rand = False
                        dnum += 1
                        If dropnum = 1 Then
                            n1 = 0
                        Else
                            n1 = (dropnum - 1) / (dropmax - 1)
                        End If
                        diam = dropsize(ksize)
                        dropangle1 = (dropnum * 2) * nozData.C1 / dropmax - nozData.C1

                        dropx = nozData.r0 * Math.Sin(dropangle1) * Math.Cos(dropangle2)
                        dropy = nozData.r0 * Math.Sin(dropangle2)
                        dropz = nozData.r0 * Math.Cos(dropangle1) * Math.Cos(dropangle2)
                        dropvx = initvel(ksize) * Math.Sin(dropangle1) * Math.Cos(dropangle2) + envData.Fs * Math.Sin(envData.psi)
                        dropvy = initvel(ksize) * Math.Sin(dropangle2) - envData.Fs * Math.Cos(envData.psi)
                        dropvz = initvel(ksize) * Math.Cos(dropangle1) * Math.Cos(dropangle2)

                        track_droplet()

                    Next
                    If Not checkProgress("Simulating nozzles 1-3", 100 * dnum / (dropmax * nozData.NSizes * Math.Min(envData.Nnozzles, 3) * Nangles2)) Then Return
                Next

            Next
        Next

        endflag = 2
        checkProgress("Done", 100)
    End Sub

    ''' <summary>
    ''' Raises progress synchronously and returns False when a handler set cancel, which
    ''' doSimulation treats as a request to stop.
    ''' </summary>
    Private Function checkProgress(ByVal message As String, ByVal percentage As Integer)
        Dim e As New ModelEventArgs(message, percentage)
        RaiseEvent progress(Me, e)
        Return Not e.cancel
    End Function

    ''' <summary>
    ''' Follows the droplet set up in the per-droplet fields until it stops, recording crossings
    ''' through checkoutput. Unless rand is set, it first steps the droplet through the jet in
    ''' coordinates that move with the sprayer, then turns position and velocity into wind and row
    ''' axes. A random walk follows until stopflag is set or, in area mode, the droplet passes dist
    ''' or falls below Ch * gamma.
    ''' </summary>
    Private Sub track_droplet()

        ' zabove is the height measured from the base of h + Ch; dropz grows as the droplet falls,
        ' since gravity is added to dropvz.
        zabove = envData.h + envData.Ch - dropz

        'Pretty sure there is a nicer way of initialising these
        count = 0
        sprx = 0.0
        spry = 0.0
        stopflag = 0
        pflag = 0
        svx = 1.0
        svy = 1.0
        svz = 1.0

        ' sprx and spry track how far the sprayer has moved, so relx and rely are positions
        ' relative to the moving nozzle.
        relx = dropx - sprx
        rely = dropy - spry
        If Not rand Then
            Do While zabove > envData.Ch * gamma And relx < xboxp * 2 And relx > xboxm * 2 And Math.Abs(rely) < ybox And Not rand
                count += 1
                Call calcwind(zabove, envData.Ch)
                Call calcvels(relx, rely, dropz)
                Call calcscalefactor(relx, rely, dropz)
                vax = Vxtot + CVxtot * SFx
                vay = Vytot + CVytot * SFy
                vaz = Vztot + CVztot
                Re = RHOa * Math.Sqrt((dropvx - vax) ^ 2 + (dropvy - vay) ^ 2 + (dropvz - vaz) ^ 2)
                Re = Re * diam / viscair
                ' st is the Stokes relaxation time rho_l * d^2 / (18 * mu); tp lowers it as the
                ' Reynolds number grows, and each Euler step of st / 10 closes delt / tp of the
                ' gap between droplet and air velocity.
                st = nozData.RHOl * diam * diam / (18 * viscair)
                delt = st / 10
                tp = st / Math.Sqrt(1 + 3 * Re / 16 + 0.00026 * Re * Re)
                eta1 = 0.0
                eta2 = 0.0
                t = delt * count
                dropx += dropvx * delt
                dvx = (vax - dropvx) * delt / tp
                dropvx += dvx
                dropy += dropvy * delt
                dvy = (vay - dropvy + eta2) * delt / tp
                dropvy += dvy
                dropz += dropvz * delt
                dvz = (g + (vaz - dropvz + eta1) / tp) * delt
                dropvz += dvz
                sprx += envData.Fs * Math.Sin(envData.psi) * delt
                spry += -envData.Fs * Math.Cos(envData.psi) * delt
                relx = dropx - sprx
                rely = dropy - spry
                zabove = envData.h + envData.Ch - dropz
                ' In mode 2 a droplet leaving the box on one side re-enters on the other, moved by
                ' s cos(psi) in x and s sin(psi) in y, one spacing along the row.
                If relx > xboxp And rely > -(ybox - envData.s * Math.Sin(envData.psi)) And whchnozdisp = 2 Then
                    dropx -= 2 * xboxp
                    dropy -= envData.s * Math.Sin(envData.psi)
                End If
                If relx < xboxm And rely < (ybox - envData.s * Math.Sin(envData.psi)) And whchnozdisp = 2 Then
                    dropx += 2 * xboxp
                    dropy += envData.s * Math.Sin(envData.psi)
                End If

                ' Landing inside the jet counts one ground hit in cell 0 and sets stopflag, which
                ' skips the random walk.
                If zabove < envData.Ch * gamma Then
                    stopflag = 1
                    If outputflag = 1 Then line(0, 0, ksize) = line(0, 0, ksize) + 1.0
                    If outputflag = 2 Then area(0, 0, ksize) = area(0, 0, ksize) + 1
                End If
            Loop

            ' Velocities go into along-wind u and cross-wind v by the angle delta - psi; positions
            ' go into row axes by psi.
            dropvu = dropvy * Math.Cos(envData.delta - envData.psi) + dropvx * Math.Sin(envData.delta - envData.psi)
            dropvv = dropvx * Math.Cos(envData.delta - envData.psi) - dropvy * Math.Sin(envData.delta - envData.psi)

            newdropx = dropx * Math.Cos(envData.psi) + dropy * Math.Sin(envData.psi)
            newdropy = dropy * Math.Cos(envData.psi) - dropx * Math.Sin(envData.psi)

            ' Area mode centres the row of nozzles on x = 0; the final vertical-profile phase
            ' moves each nozzle back by (nozzlenum - 1) * s so all share the same poles.
            If outputflag = 2 Then
                dropx = newdropx - (nozzlenum - 1) * envData.s + (envData.Nnozzles - 1) * envData.s / 2
            ElseIf outputflag = 1 And endflag = 1 Then
                dropx = newdropx - (nozzlenum - 1) * envData.s
            Else
                dropx = newdropx
            End If
            dropy = newdropy
        End If


        rand = True

        count2 = 0
        ' Vertical mode walks until stopflag is set; area mode also ends when dropy reaches dist
        ' or the droplet falls below Ch * gamma.
        Do While (outputflag = 1 And stopflag = 0) Or (outputflag = 2 And dropy < areaProfile.dist And zabove > envData.Ch * gamma And stopflag = 0)
            count2 += 1
            If midflag = 1 Then genh = envData.Ch

            ' The surface height depends on dropx: up to s / 2 it is Ch, for the next 2 units Vh,
            ' beyond that Gh; with s 0.5 the switches fall at 0.25 and 2.25.
            If sumflag = 1 Or endflag = 1 Then
                If dropx <= envData.s / 2 Then genh = envData.Ch
                If dropx > envData.s / 2 And dropx <= 2 + envData.s / 2 Then genh = envData.Vh
                If dropx > 2 + envData.s / 2 Then genh = envData.Gh
            End If
            Ustar = 0.4 * envData.Ws3m / Math.Log((3 - 0.63 * genh) / (0.1 * genh))

            Call calcwind(zabove, genh)
            vau = Ws

            sigmau = 3 * Ustar
            sigmav = 2 * Ustar
            'need to recalculate Ustar at each step for genh's sake. Pretty inefficient!
            If zabove / genh > 1.0 Then
                sigmaw = 1.3 * Ustar * (1.0 - 3.0 * (zabove - genh * 0.63) / L) ^ 0.333
                Tl = 0.4 * Ustar * (zabove - genh * 0.63) / (sigmaw * sigmaw) * (1 - 16 * (zabove - genh * 0.63) / L) ^ 0.5
            Else
                sigmaw = vau * (1.49 * (zabove / genh) ^ 2 - 4.43 * zabove / genh + 3.2521)
                Tl = 0.089 * genh / Ustar
            End If
            random1 = GetGausse()
            random2 = GetGausse()

            ' Because delt is Tl / 10, alph is exp(-0.1), about 0.905, and the random kick factor
            ' sqrt(1 - alph^2) is about 0.426.
            delt = Tl / 10
            alph = Math.Exp(-delt / Tl)

            dmicron = diam * 1000000
            ' vs is the Stokes settling speed; dvz pulls dropvz toward vs with memory alph and
            ' adds a fresh normal deviate scaled by sigmaw, while horizontally the droplet moves
            ' at wind speed vau along the wind.
            vs = 2 * (nozData.RHOl - RHOa) * g * (diam / 2) ^ 2 / (9 * viscair)
            t += delt

            dropx += (dropvu * Math.Sin(envData.delta) + dropvv * Math.Cos(envData.delta)) * delt
            dropy += (dropvu * Math.Cos(envData.delta) - dropvv * Math.Sin(envData.delta)) * delt
            dropz += dropvz * delt
            zabove = envData.h + envData.Ch - dropz

            dvz = alph * (dropvz - vs) + vs - dropvz - GetGausse() * sigmaw * Math.Sqrt(1 - alph * alph)
            dvu = alph * dropvu + vau * (1 - alph) - dropvu
            dvv = alph * dropvv - dropvv + random2 * sigmav * Math.Sqrt(1 - alph * alph)
            dropvu = vau
            dropvv = 0.0
            dropvz += dvz

            ' Evaporation shrinks diam each step at a rate set by wbd and the settling speed.
            If diam > mds And (diam / dropsize(ksize)) ^ 3 > mdv Then
                diam = diam - (239.86 * ((envData.wbd * 0.0000000000001) / diam) * (2 + 124 * (vs * diam) ^ 0.5)) * delt
            End If

            If diam < mds Then
                stopflag = 1
            End If
            Call checkoutput(dropx, dropy, zabove)

            ' A walk also ends once zabove exceeds 8, in either mode.
            If zabove > 8 Then stopflag = 1

            If outputflag = 1 Then

                ' Mid-phase droplets stop past the last nozzle or below Ch * gamma; summed and
                ' final droplets stop beyond the last pole plus half a spacing, or at genh *
                ' gamma.
                If midflag = 1 And ((dropx > (envData.Nnozzles - 1) * envData.s) Or zabove < envData.Ch * gamma) Then stopflag = 1
                If endflag = 1 Or sumflag = 1 Then
                    If dropx > (pole(vertProfile.np2) + pint / 2) Then stopflag = 1
                    If zabove <= (genh * gamma) Then stopflag = 1
                End If

            End If
        Loop
        ' The walk set Ustar for the surface under the droplet; the next droplet starts over the crop.
        Ustar = 0.4 * envData.Ws3m / Math.Log((3 - 0.63 * envData.Ch) / (0.1 * envData.Ch))
    End Sub

    ''' <summary>
    ''' Adds mid-nozzle columns 3 to np - 1 into column np for every height bin and size; the summed
    ''' phase reads only that column, so columns 0 to 2 do not enter it.
    ''' </summary>
    Private Sub add_all_nozzles()
        Dim ksizes, kh, im As Short
        For ksizes = 1 To nozData.NSizes
            For kh = 0 To nh + 1
                For im = 3 To vertProfile.np - 1
                    linef(kh, vertProfile.np, ksizes) = linef(kh, vertProfile.np, ksizes) + linef(kh, im, ksizes)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Records the droplet at (x, y, z) in the tallies of the running phase. In the mid phase,
    ''' falling to Ch * gamma before the last nozzle counts as ground deposit in linef, otherwise it
    ''' credits the next pole x has passed. In the summed and final phases, reaching genh * gamma
    ''' lands it on a ground collector; otherwise it credits the next passed pole in line.
    ''' </summary>
    Private Sub checkoutput(ByVal x As Double, ByVal y As Double, ByVal z As Double)

        If outputflag = 1 And midflag = 1 And stopflag = 0 Then
            ' When evaporation takes diam below the midpoint to the next smaller size, counts move
            ' to that size; below the first size there is none, so they stay in it. They are weighted
            ' by fracvol(ksize) / fracvol(kendsize), so the later multiply by fracvol(kendsize)
            ' restores the original volume share.
            If kendsize > 1 And (diam < ((dropsize(kendsize) + dropsize(kendsize - 1)) / 2)) Then
                kendsize = kendsize - 1
            End If
            If z <= envData.Ch * gamma And x < (envData.Nnozzles - 1) * envData.s Then
                linef(0, 0, kendsize) = linef(0, 0, kendsize) + fracvol(ksize) / fracvol(kendsize)
                Exit Sub
            End If
            If z < (maxsh + hint / 2) Then
                ' Bin k covers heights from (k - 0.5) * hint up to (k + 0.5) * hint: with hint
                ' 0.1, z 0.27 gives Int(2.2) + 1 = 3. Heights from maxsh + hint / 2 upward go to
                ' bin nh + 1.
                khbin = Int((z - hint / 2) / hint) + 1
            Else
                khbin = (nh + 1)
            End If

            ' At most one pole is credited per call and pflag only moves forward, so each pole is
            ' credited at most once per droplet.
            For kpole = pflag + 1 To vertProfile.np
                If x > polef(kpole) Then
                    pflag = kpole
                    linef(khbin, kpole, kendsize) = linef(khbin, kpole, kendsize) + fracvol(ksize) / fracvol(kendsize)
                    Exit Sub
                End If
            Next
        End If
        If outputflag = 1 And (sumflag = 1 Or endflag = 1) Then
            If z <= genh * gamma Then
                ' Landings before the first collector go to column 0; the rest go to every pole
                ' whose paper-wide window contains x, weighted in the summed phase and as 1 in the
                ' final phase.
                If x < pole(1) - paper / 2 Then
                    If sumflag = 1 Then
                        line(0, 0, ksize) = line(0, 0, ksize) + (linef(khbinf, vertProfile.np, ksize) * 2 / dropmax)
                    Else
                        line(0, 0, ksize) = line(0, 0, ksize) + 1
                    End If

                Else
                    For kpole = pflag To vertProfile.np2
                        If x >= pole(kpole) - paper / 2 And x < pole(kpole) + paper / 2 Then
                            If sumflag = 1 Then
                                line(0, kpole, ksize) = line(0, kpole, ksize) + linef(khbinf, vertProfile.np, ksize) * 2.0 / dropmax
                            Else
                                line(0, kpole, ksize) = line(0, kpole, ksize) + 1
                            End If
                        End If
                    Next
                End If
            Else

                If z < (maxsh + hint / 2) Then
                    khbin = Int((z - hint / 2) / hint) + 1
                Else
                    khbin = nh + 1
                End If

                For kpole = pflag + 1 To vertProfile.np2
                    If x >= pole(kpole) Then
                        pflag = kpole
                        If sumflag = 1 Then
                            line(khbin, kpole, ksize) = line(khbin, kpole, ksize) + (linef(khbinf, vertProfile.np, ksize) * 2.0 / dropmax)
                            Exit For
                        Else
                            line(khbin, kpole, ksize) = line(khbin, kpole, ksize) + 1
                            Exit For
                        End If

                    End If

                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Weights each size's counts by its volume fraction and scales them to flux: ground bins
    ''' divide by paper, height bins by hint, all by Fs * dropmax * Nangles2, times 10^6 * Q. The
    ''' result is indexed (pole, height), the reverse of line.
    ''' </summary>
    Public Function CalculateVerticalProfile() As Single(,)
        ' calculate actual VFRs over each pole
        Dim kh, kp, ksize As Short
        Dim vals As Single(,) = New Single(vertProfile.np2 + 1, nh + 2) {}
        For kh = 0 To nh + 1
            For kp = 0 To vertProfile.np2
                vals(kp, kh) = 0.0
                For ksize = 1 To nozData.NSizes
                    vals(kp, kh) = vals(kp, kh) + fracvol(ksize) * line(kh, kp, ksize)
                Next
                If kh = 0 Then
                    vals(kp, kh) = 1000000 * vals(kp, kh) * nozData.Q / (envData.Fs * paper * dropmax * Nangles2)
                Else
                    vals(kp, kh) = 1000000 * vals(kp, kh) * nozData.Q / (envData.Fs * hint * dropmax * Nangles2)
                End If
            Next
        Next
        Return vals
    End Function

    ''' <summary>
    ''' Builds volume and d50 tables indexed (column, height). NSizes sits in both numerator and
    ''' denominator of the volume scale, so it cancels. d50 is calcvmds' median multiplied by 10^6,
    ''' undoing the division in calculateDropProperties; empty cells get 0.
    ''' </summary>
    Public Sub CalculateAreaProfile(ByRef vol As Single(,), ByRef d50 As Single(,))

        Dim ksize, kx, kh As Short
        ReDim vol(areaProfile.nxvals + 2, nh + 2)
        ReDim d50(areaProfile.nxvals + 2, nh + 2)
        For kh = 0 To nh + 1
            For kx = 0 To areaProfile.nxvals + 1

                vol(kx, kh) = 0.0
                For ksize = 1 To nozData.NSizes
                    vol(kx, kh) = vol(kx, kh) + fracvol(ksize) * area(kh, kx, ksize)
                Next
                vol(kx, kh) = 1000000 * vol(kx, kh) * nozData.Q * nozData.NSizes / (areaProfile.xint * hint * dropmax * nozData.NSizes * Nangles2)


                If vol(kx, kh) > 0 Then
                    Call calcvmds(kx, kh)
                    d50(kx, kh) = vmd(2) * 1000000
                Else
                    d50(kx, kh) = 0.0
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' For one cell, builds the cumulative volume fraction over size classes, weighting counts by
    ''' drop volume, then interpolates linearly between class upper edges dend to fill vmd(1) to
    ''' vmd(3).
    ''' </summary>
    Private Sub calcvmds(ByVal kx As Short, ByVal kh As Short)
        Dim sum(150) As Single
        Dim bb, vol, rm, volume, f As Single
        Dim ksize, kk As Short

        volume = 0.0

        For ksize = 1 To nozData.NSizes
            If area(kh, kx, ksize) <> 0 Then
                rm = dropsize(ksize) / 2.0
                vol = rm ^ 3
                volume = volume + 4 * Math.PI * vol * area(kh, kx, ksize) / 3
            End If
            sum(ksize) = 0.0
        Next

        For ksize = 1 To nozData.NSizes
            If area(kh, kx, ksize) = 0 Then
                bb = 0.0
            Else
                rm = dropsize(ksize) / 2.0
                vol = rm ^ 3
                bb = 4 * Math.PI * vol * area(kh, kx, ksize) / (3 * volume)
            End If
            If ksize = 1 Then sum(ksize) = bb
            If ksize <> 1 Then sum(ksize) = sum(ksize - 1) + bb
        Next

        kk = 1
        Do
            ' kk 1, 2, 3 give f = 0.1, 0.5 and 0.9.
            f = (kk * 10 + (kk - 1) * 30) / 100
            If sum(1) > f Then
                ' Below the first class total, the diameter scales in proportion from 0 to
                ' dend(1).
                vmd(kk) = f * dend(1) / sum(1)
            Else
                For ksize = 2 To nozData.NSizes
                    If sum(ksize) >= f Then
                        If sum(ksize) = f Then
                            vmd(kk) = dend(ksize)
                            Exit For
                        End If
                        ' Cumulative 0.3 and 0.7 for classes 1 and 2 with edges 100 and 200 give,
                        ' at f 0.5, 100 + 0.2 * 100 / 0.4 = 150.
                        vmd(kk) = dend(ksize - 1) + (f - sum(ksize - 1)) * (dend(ksize) - dend(ksize - 1)) / (sum(ksize) - sum(ksize - 1))
                        Exit For
                    End If
                Next
            End If
            kk += 1
        Loop Until kk > 3
    End Sub

End Class
