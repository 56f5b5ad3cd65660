Imports System
Imports System.IO

Imports System.Xml
Imports System.Xml.Serialization

Imports System.Reflection

Imports Tag.DriftModel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Update controls"

    ''' <summary>
    ''' Clamps out-of-range values to the control's limits and turns the text red. An in-range value
    ''' leaves the colour as it was. NaN fails both tests, and the conversion to Decimal in the Else
    ''' branch then throws.
    ''' </summary>
    Private Sub updateControl(ByRef ctrl As NumericUpDown, ByVal newValue As Single)
        ' Maximum and Minimum are Decimal, so they are converted to Single for the comparison.
        If newValue > Convert.ToSingle(ctrl.Maximum) Then
            ctrl.Value = ctrl.Maximum
            ctrl.ForeColor = Color.Red
        ElseIf newValue < Convert.ToSingle(ctrl.Minimum) Then
            ctrl.Value = ctrl.Minimum
            ctrl.ForeColor = Color.Red
        Else
            ctrl.Value = newValue
        End If
    End Sub

    ''' <summary>
    ''' Integer overload. Integer compares directly against the Decimal limits, so no conversion is
    ''' needed.
    ''' </summary>
    Private Sub updateControl(ByRef ctrl As NumericUpDown, ByVal newValue As Integer)
        If newValue > ctrl.Maximum Then
            ctrl.Value = ctrl.Maximum
            ctrl.ForeColor = Color.Red
        ElseIf newValue < ctrl.Minimum Then
            ctrl.Value = ctrl.Minimum
            ctrl.ForeColor = Color.Red
        Else
            ctrl.Value = newValue
        End If
    End Sub


#End Region

#Region "UI-specific updates"
    'Updates the UI from the model datastructure. Note that
    'we must provide the variables to read. Vbasic does not
    'allow setting readonly variables (like "model") from
    'outside the module
    Private Sub UpdateUIFromModel(ByRef newModel As Global.Tag.DriftModel.DriftModel)
        'Model page
        model = newModel

        Me.updateControl(nmbBeta, model.beta)
        Me.updateControl(nmbGamma, model.gamma)
        Me.updateControl(nmbDropMax, model.dropmax)
        Me.updateControl(nmbNangles1, model.Nangles1)
        Me.updateControl(nmbNangles2, model.Nangles2)
        Me.updateControl(nmbMds, model.mds)
        Me.updateControl(nmbMdv, model.mdv)

    End Sub
    'Updates the model datastructure from the UI.
    Private Sub UpdateModelFromUI()
        'We build up a new model datastructure from the values
        'in the UI
        Me.model.beta = nmbBeta.Value
        ' Values above 1 are taken as percentages and values up to 1 as fractions. For example, 25
        ' gives 0.25, while 0.25 and 1 are kept as they are.
        If nmbGamma.Value > 1 Then
            model.gamma = nmbGamma.Value / 100D
        Else
            model.gamma = nmbGamma.Value
        End If
        model.dropmax = nmbDropMax.Value
        model.ybox = nmbYbox.Value
        model.Nangles1 = nmbNangles1.Value
        model.Nangles2 = nmbNangles2.Value
        model.mds = nmbMds.Value
        model.mdv = nmbMdv.Value

    End Sub

    'Updates UI from the nozzle datastructure. Note that
    'we must provide the variables to read. Vbasic does not
    'allow setting readonly variables (like "nozzle") from
    'outside the module
    Private Sub UpdateUIFromNozzle(ByRef newNozzle As Global.Tag.DriftModel.NozzleData)
        'Nozzle page
        nozzle = newNozzle
        ' Q is stored in m3/s and shown in l/min. For example, 0.00002 * 60 / 0.001 = 1.2 l/min.
        ' UpdateNozzleFromUI reverses this. CSng selects the Single overload of updateControl.
        updateControl(Me.nmbQ, CSng(nozzle.Q * 60 / 0.001))
        updateControl(Me.nmbSSFx, nozzle.SSFx)
        updateControl(Me.nmbSSFy, nozzle.SSFy)
        updateControl(Me.nmbLpx, nozzle.Lpx)
        updateControl(Me.nmbLpy, nozzle.Lpy)
        ' Angles are stored in radians and shown in degrees. For example, pi/2 gives 90.
        updateControl(Me.nmbC1, CSng(nozzle.C1 * 180 / Math.PI))
        updateControl(Me.nmbC2, CSng(nozzle.C2 * 180 / Math.PI))
        updateControl(Me.nmbVl0, nozzle.Vl0)
        ' r0 is stored in metres and shown in millimetres. For example, 0.0005 m shows as 0.5.
        updateControl(Me.nmbR0, nozzle.r0 * 1000)
        updateControl(Me.nmbRhol, nozzle.RHOl)

        Me.lblNozzle.Text = nozzle.NozzleType
        Me.lblNozzlePressure.Text = nozzle.NozzlePressure.ToString + " bar"
        Me.lblAnalyser.Text = nozzle.Analyser
        ' This is built from the two label texts, so it must come after they are set.
        Me.lblConfig.Text = "Simulation of a " & lblNozzle.Text & " nozzle at " & lblNozzlePressure.Text

        ' The droplet list always reflects the nozzle that was just assigned.
        Me.updateUIFromBins()
    End Sub

    Private Sub updateUIFromBins()
        Me.lstDropsizes.Items.Clear()
        For Each bin As Global.Tag.DriftModel.DropletBin In nozzle.Bins
            ' Each row holds size, percentage volume and mean velocity, separated by tabs.
            Me.lstDropsizes.Items.Add(bin.Size & ControlChars.Tab & bin.PercentageVolume & ControlChars.Tab & bin.MeanVelocity)
        Next
    End Sub

    'Updates the nozzle datastructure from the UI. Note
    'that we must provide the variables to read. Vbasic does 
    'not allow setting readonly variables (like "nozzle") from
    'outside the module
    Private Sub UpdateNozzleFromUI()
        'We build up a new nozzle datastructure from the values
        'in the UI
        nozzle.Q = (nmbQ.Value * 0.001) / 60
        nozzle.SSFx = nmbSSFx.Value
        nozzle.SSFy = nmbSSFy.Value
        nozzle.Lpx = nmbLpx.Value
        nozzle.Lpy = nmbLpy.Value
        ' This is the reverse of the display conversion, from degrees back to radians.
        nozzle.C1 = (nmbC1.Value * Math.PI) / 180.0
        nozzle.C2 = (nmbC2.Value * Math.PI) / 180.0
        nozzle.Vl0 = nmbVl0.Value
        ' Millimetres back to metres. For example, 0.5 gives 0.0005.
        nozzle.r0 = nmbR0.Value / 1000D
        nozzle.RHOl = nmbRhol.Value

    End Sub

    Private Sub UpdateUIFromEnvironment(ByRef newEnviron As Global.Tag.DriftModel.Environment)
        'environment page
        environment = newEnviron
        Me.updateControl(Me.nmbS, environment.s)
        Me.updateControl(Me.nmbPsi, CSng(environment.psi * 180 / Math.PI))
        Me.updateControl(Me.nmbH, environment.h)
        Me.updateControl(Me.nmbCH, environment.Ch)
        Me.updateControl(Me.nmbFs, environment.Fs * 3600 / 1000)  'now in (km/h) from (m/s)
        Me.updateControl(Me.nmbWs, environment.Ws3m)
        Me.updateControl(Me.nmbNozzles, environment.Nnozzles)
        Me.updateControl(Me.nmbVh, environment.Vh)
        Me.updateControl(Me.nmbGh, environment.Gh)
        Me.updateControl(Me.nmbWtb, environment.wbd)
        Me.updateControl(Me.nmbDelta, CSng(environment.delta * 180 / Math.PI))
    End Sub
    Private Sub UpdateEnvironmentFromUI()
        environment.s = nmbS.Value
        environment.psi = (nmbPsi.Value * Math.PI) / 180.0
        environment.h = nmbH.Value
        environment.Ch = nmbCH.Value
        environment.Fs = (nmbFs.Value * 1000) / 3600 'Now in m/s from km/h
        environment.Ws3m = nmbWs.Value
        environment.Nnozzles = nmbNozzles.Value
        environment.Vh = nmbVh.Value
        environment.Gh = nmbGh.Value
        environment.wbd = nmbWtb.Value
        environment.delta = (nmbDelta.Value * Math.PI) / 180.0
    End Sub
    Private Sub UpdateUIFromVerticalProfile(ByRef profile As Global.Tag.DriftModel.VerticalProfile)
        'output page
        verticalOutput = profile
        Me.updateControl(Me.nmbNp2, verticalOutput.np2)
        Me.updateControl(Me.nmbPd, verticalOutput.maxpd)
        Me.updateControl(Me.nmbNh, verticalOutput.nh)
        Me.updateControl(Me.nmbMaxsh, verticalOutput.maxsh)
    End Sub
    'Updates the vertical profile parameters datastructure from the UI. 
    'Note that we must provide the variables to read. Vbasic does not
    'allow setting readonly variables (like "theProfile") from
    'outside the module
    Private Sub UpdateVerticalProfileFromUI()
        'We build up a new vertical profile datastructure from the values
        'in the UI
        verticalOutput.np2 = nmbNp2.Value
        verticalOutput.maxpd = nmbPd.Value
        verticalOutput.nh = nmbNh.Value
        verticalOutput.maxsh = nmbMaxsh.Value
        ' np is copied from environment, so UpdateEnvironmentFromUI must run first to pass on the
        ' current nozzle count.
        verticalOutput.np = environment.Nnozzles
    End Sub
#End Region

    'Updates the progress bar during a simulation and provides
    'a method for the user to cancel the simulation
    Private Sub progress(ByVal sender As Object, ByVal e As ModelEventArgs)
        ' Invoke runs updateProgress on the thread that owns prgBar and waits for it to finish.
        Dim up As New UpdateProgressMethod(AddressOf updateProgress)
        prgBar.Invoke(up, New Object() {e.message, e.percentage})
        ' Clearing simulationInProgress is turned into e.cancel on the next progress event.
        If Not simulationInProgress Then
            e.cancel = True
        End If
    End Sub

    Private Sub saveOutputFiles(ByVal filename As String)
        'Save all of the outputs from the last simulation to the supplied filename
        ' The files go into the folder chosen in the dialog, which need not be the current one.
        Dim folder As String = Path.GetDirectoryName(filename)
        filename = Path.Combine(folder, Path.GetFileNameWithoutExtension(filename))
        saveOutput(filename & " output.txt")
        saveVerticalProfile(filename & " vert_profile.txt")
        ' This writes the XML input dataset under a .txt name.
        saveInputs(filename & " inputs.txt")
        ' The name is fixed and the file is opened for append, so each save into a folder adds one
        ' row to its ground.txt.
        saveGround(Path.Combine(folder, "ground.txt"))
    End Sub


    Private Sub saveOutput(ByVal filename As String)
        'Save the output into the supplied file
        Dim fs As New FileStream(filename, FileMode.Create, FileAccess.Write)
        Dim n As Integer
        Dim p As Integer
        Dim sz As Integer
        Dim ar As Integer
        Dim sr As New StreamWriter(fs)

        ' Rows are sparse: only entries above zero are written. The vertical block has no header
        ' line. If both options are checked, both blocks go into one file.
        If btnVertical.Checked Then
            ' Positions run 0..np2 and heights 0..nh+1, both inclusive, and sizes start at 1.
            ' model.line must be dimensioned to cover these ranges.
            For p = 0 To verticalOutput.np2
                For n = 0 To (verticalOutput.nh + 1)
                    For sz = 1 To nozzle.NSizes
                        If model.line(n, p, sz) > 0 Then
                            sr.Write(n)
                            sr.Write(ControlChars.Tab)
                            sr.Write(p)
                            sr.Write(ControlChars.Tab)
                            sr.Write(sz)
                            sr.Write(ControlChars.Tab)
                            sr.WriteLine(model.line(n, p, sz))
                        End If
                    Next sz
                Next n
            Next p
        End If

        If btnArea.Checked Then
            sr.Write("height")
            sr.Write(ControlChars.Tab)
            sr.Write("x dist")
            sr.Write(ControlChars.Tab)
            sr.WriteLine("size")
            ' This uses areaOutput's nxvals and nh rather than verticalOutput's. Both ranges are
            ' inclusive of the upper bound.
            For ar = 0 To areaOutput.nxvals + 1
                For n = 0 To areaOutput.nh + 1
                    For sz = 1 To nozzle.NSizes
                        If model.area(n, ar, sz) > 0 Then
                            sr.Write(n)
                            sr.Write(ControlChars.Tab)
                            sr.Write(ar)
                            sr.Write(ControlChars.Tab)
                            sr.Write(sz)
                            sr.Write(ControlChars.Tab)
                            sr.WriteLine(model.area(n, ar, sz))
                        End If
                    Next sz
                Next n
            Next ar
        End If

        sr.Close()
    End Sub

    Private Sub saveVerticalProfile(ByVal filename As String)
        Dim x As Single
        Dim h As Single
        Dim i As Integer
        Dim p As Integer
        Dim sr As StreamWriter
        Dim profile(,) As Single
        Dim fs As New FileStream(filename, FileMode.Create, FileAccess.Write)
        sr = New StreamWriter(fs)

        profile = model.CalculateVerticalProfile()

        'Save text about the model
        sr.WriteLine("Valrolix output version no. " + model.Version)
        sr.WriteLine("Vertical profile")

        'Write the column headers
        For p = 1 To verticalOutput.np2  'Positions
            ' Column header is the distance of position p. For example, p = 3 with pint = 0.5
            ' gives 1.5. Position 0 is not written here.
            x = p * model.pint
            sr.Write(ControlChars.Tab)
            sr.Write(x)
        Next
        sr.WriteLine()

        'Write the row headers and data
        For i = 0 To verticalOutput.nh + 1
            ' For example, with hint = 0.1, row 4 is labelled 0.4.
            h = model.hint * i  'layer the profile of spray deposited from these sized droplets is in
            sr.Write(h)
            sr.Write(ControlChars.Tab)
            For p = 1 To verticalOutput.np2
                ' profile is indexed (position, height). Every value, including the last, is
                ' followed by a tab.
                sr.Write(profile(p, i))
                sr.Write(ControlChars.Tab)
            Next
            sr.WriteLine()
        Next

        sr.Close()
    End Sub

    Private Sub saveGround(ByVal filename As String)
        ' Append, not Create: earlier rows are kept and the file grows with each run.
        Dim fs As New FileStream(filename, FileMode.Append, FileAccess.Write)
        Dim sr As New StreamWriter(fs)
        Dim i As Integer
        Dim profile(,) As Single = model.CalculateVerticalProfile()


        For i = 1 To verticalOutput.np2  'Positions
            ' Height index 0 holds the ground layer, so this writes one row of ground values per
            ' position.
            sr.Write(profile(i, 0))
            sr.Write(ControlChars.Tab)
        Next
        sr.WriteLine()

        sr.Close()
    End Sub

#Region "menu"

    'Initialise the main form
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts from the directory of the executable. Two levels up is used as the base, so
        ' ...\Proj\bin\Debug\app.exe gives ...\Proj.
        Dim projectDir As New System.IO.DirectoryInfo(System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location))
        projectDir = projectDir.Parent.Parent
        'Set up main directories (Library & Save)
        libraryDirectory = Path.Combine(projectDir.FullName, "Library")
        saveDirectory = Path.Combine(projectDir.FullName, "Saved")

        If Not Directory.Exists(libraryDirectory) Then
            Directory.CreateDirectory(libraryDirectory)
        End If
        If Not Directory.Exists(saveDirectory) Then
            Directory.CreateDirectory(saveDirectory)
        End If

        'Check the library folder for .taglib files & populate the dropdown from that
        Dim f As String
        Dim filename As String
        For Each f In Directory.GetFiles(libraryDirectory, "*.taglib")
            filename = Path.GetFileNameWithoutExtension(f)
            Me.cmbNozzleFile.Items.Add(filename)
            ' If several files start with "bcpcmedium", the last one returned by GetFiles stays
            ' selected.
            If (filename.StartsWith("bcpcmedium")) Then
                Me.cmbNozzleFile.SelectedItem = filename
            End If
        Next

        Me.tabs_SelectedIndexChanged(Me, EventArgs.Empty)

        'Hide the model page (at the very least until it is working)
        tabs.TabPages.Remove(pageModel)

        'Populate output page with some defaults
        Me.UpdateUIFromEnvironment(New Global.Tag.DriftModel.Environment())  'Fill the environmental parameters from the datastructure
        ' Defaults come from freshly constructed objects, not from any saved file.
        Me.UpdateUIFromVerticalProfile(New Global.Tag.DriftModel.VerticalProfile())  'Fill the output parameters from the datastructure

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        'Open an (Xml) save file
        Dim result As DialogResult
        openFile.DefaultExt = ".taginp"
        openFile.InitialDirectory = saveDirectory
        openFile.Filter = "Tag Input files|*.taginp"
        result = openFile.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Me.resetSimulationPage(True)
            Using input As FileStream = System.IO.File.Open(openFile.FileName, IO.FileMode.Open)
                'Read a full input dataset from an xml file, and set it in the UI.
                Dim fullInput As Global.Tag.DriftModel.InputData
                Dim xmlSer As New XmlSerializer(GetType(Global.Tag.DriftModel.InputData))
                fullInput = CType(xmlSer.Deserialize(input), Global.Tag.DriftModel.InputData)
                ' When Library is Nothing, the message below is shown with an empty name.
                If Not fullInput.Library Is Nothing AndAlso Me.cmbNozzleFile.Items.Contains(fullInput.Library) Then
                    'First, load the library needed and select the relevant nozzle.
                    'Select the library, if there is one
                    Me.cmbNozzleFile.SelectedItem = fullInput.Library

                Else
                    'Not sure Nozzle should maintain a reference to the library. At present (16/9/9) it doesn't.
                    MessageBox.Show("Could not find library file: " & fullInput.Library, "Problem", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' Called directly, because setting SelectedItem to the item already selected
                ' raises no change event. It also runs when the library was not found.
                Me.cmbNozzleFile_SelectedIndexChanged(Me, EventArgs.Empty)

                ' Applied after the library handler, so the saved nozzle values are what remain in
                ' the controls.
                UpdateUIFromNozzle(fullInput.Nozzle)
                UpdateUIFromEnvironment(fullInput.Env)
                UpdateUIFromVerticalProfile(fullInput.Profile)


                input.Close()
            End Using
        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        'Save parts to a specific file
        Dim result As DialogResult
        saveFile.DefaultExt = ".taginp"
        saveFile.InitialDirectory = saveDirectory
        saveFile.Filter = "Tag Input files|*.taginp"
        result = saveFile.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            'Update the datastructures with the values from the UI
            UpdateModelFromUI()
            UpdateEnvironmentFromUI()
            UpdateNozzleFromUI()
            UpdateVerticalProfileFromUI()
            saveInputs(saveFile.FileName)
        End If
    End Sub

    Private Sub saveInputs(ByVal filename As String)
        'Save a full input dataset to an xml file.
        Using output As FileStream = System.IO.File.Open(filename, IO.FileMode.Create)
            Dim fullInput As Global.Tag.DriftModel.InputData
            Dim xmlSer As New XmlSerializer(GetType(Global.Tag.DriftModel.InputData))
            fullInput = New Global.Tag.DriftModel.InputData()
            ' Model settings are not saved, so opening a .taginp file never restores the model
            ' page.
            fullInput.Model = Nothing
            fullInput.Nozzle = nozzle
            ' This stores the name without extension, as listed in cmbNozzleFile. On open, it is
            ' matched against that same list.
            fullInput.Library = CType(Me.cmbNozzleFile.SelectedItem, String)
            fullInput.Env = environment
            fullInput.Profile = verticalOutput

            xmlSer.Serialize(output, fullInput)
            output.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Shared by several buttons. The file type is chosen by the current tab, not by which button
    ''' was clicked.
    ''' </summary>
    Private Sub OpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenParametersMenuItem.Click, btnOpenModel.Click, btnOpenNoz.Click, btnOpenEnv.Click, btnOpenOut.Click
        'Open a different section of the input.
        Dim result As DialogResult
        If tabs.SelectedTab.Equals(pageModel) Then
            openFile.DefaultExt = ".tagmdl"
            openFile.InitialDirectory = saveDirectory
            openFile.Filter = "Tag Model files|*.tagmdl"
            result = openFile.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                Using input As FileStream = System.IO.File.Open(openFile.FileName, IO.FileMode.Open)
                    Dim tempModel As Global.Tag.DriftModel.DriftModel
                    Dim xmlSer As New XmlSerializer(GetType(Global.Tag.DriftModel.DriftModel))
                    tempModel = CType(xmlSer.Deserialize(input), Global.Tag.DriftModel.DriftModel)
                    UpdateUIFromModel(tempModel)

                    input.Close()
                End Using
            End If
        ElseIf tabs.SelectedTab.Equals(pageNozzle) Then
            openFile.DefaultExt = ".tagnoz"
            openFile.InitialDirectory = saveDirectory
            openFile.Filter = "Tag Nozzle files|*.tagnoz"
            result = openFile.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                Using input As FileStream = System.IO.File.Open(openFile.FileName, IO.FileMode.Open)
                    Dim tempNozzle As Global.Tag.DriftModel.NozzleData
                    Dim xmlSer As New XmlSerializer(GetType(Global.Tag.DriftModel.NozzleData))
                    tempNozzle = CType(xmlSer.Deserialize(input), Global.Tag.DriftModel.NozzleData)
                    UpdateUIFromNozzle(tempNozzle)

                    input.Close()
                End Using
            End If
        ElseIf tabs.SelectedTab.Equals(pageEnvironment) Then
            openFile.DefaultExt = ".tagenv"
            openFile.InitialDirectory = saveDirectory
            openFile.Filter = "Tag Environment files|*.tagenv"
            result = openFile.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                Using input As FileStream = System.IO.File.Open(openFile.FileName, IO.FileMode.Open)
                    Dim tempEnviron As Global.Tag.DriftModel.Environment
                    Dim xmlSer As New XmlSerializer(GetType(Global.Tag.DriftModel.Environment))
                    tempEnviron = CType(xmlSer.Deserialize(input), Global.Tag.DriftModel.Environment)
                    UpdateUIFromEnvironment(tempEnviron)

                    input.Close()
                End Using
            End If
        ElseIf tabs.SelectedTab.Equals(pageOutput) Then
            openFile.DefaultExt = ".tagout"
            openFile.InitialDirectory = saveDirectory
            openFile.Filter = "Profile files|*.tagout"
            result = openFile.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                Using input As FileStream = System.IO.File.Open(openFile.FileName, IO.FileMode.Open)
                    Dim tempProfile As Global.Tag.DriftModel.VerticalProfile
                    Dim xmlSer As New XmlSerializer(GetType(Global.Tag.DriftModel.VerticalProfile))
                    tempProfile = CType(xmlSer.Deserialize(input), Global.Tag.DriftModel.VerticalProfile)
                    UpdateUIFromVerticalProfile(tempProfile)

                    input.Close()
                End Using
            End If
        End If

    End Sub

#End Region

End Class
