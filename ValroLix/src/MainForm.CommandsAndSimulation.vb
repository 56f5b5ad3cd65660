' Saves and loads parameter files from the main form and runs the drift simulation on a background
' thread. The save, export and run handlers first copy the UI values into the shared model,
' nozzle, environment and verticalOutput objects through the Update…FromUI methods, and then
' serialize or simulate with them. Run sets simulationInProgress and starts simulate on
' workerThread. simulate builds a DataTable and passes it to the UI thread through Invoke. Its
' Finally block resets the page and clears both the flag and workerThread, which lets a later
' click start a new run.
Imports Tag.DriftModel
Imports System.Threading
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "Declarations"
    
#end region

#Region "Menu / Dialog Box Event Handlers"


    ' Save the current file
    Private Sub SaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveParametersMenuItem.Click, btnSaveModel.Click, btnSaveNoz.Click, btnSaveEnv.Click, btnSaveOut.Click, btnSaveSim.Click
        Dim xmlSer As Xml.Serialization.XmlSerializer
        Dim result As DialogResult

        ' saveFile is shared by every save handler, so the name, extension, folder and filter are
        ' set again on each call. Otherwise the previous dialog's values would carry over.
        saveFile.FileName = String.Empty
        ' The selected tab decides which object is written. Each tab has its own extension and
        ' serializer type, so a file saved from one tab deserializes only as that tab's type.
        If tabs.SelectedTab.Equals(pageModel) Then
            saveFile.DefaultExt = ".tagmdl"
            saveFile.InitialDirectory = saveDirectory
            saveFile.Filter = "Tag Model files|*.tagmdl"
            result = saveFile.ShowDialog()
            If result = vbOK Then
                ' Open the file
                Using output As FileStream = File.Open(saveFile.FileName, FileMode.Create)
                    xmlSer = New Xml.Serialization.XmlSerializer(GetType(DriftModel))
                    ' The UI is copied into model before serializing, so the file holds the values
                    ' on screen, including edits that were never applied.
                    UpdateModelFromUI()
                    ' Write the file
                    xmlSer.Serialize(output, model)
                    output.Close()
                End Using
            End If

        ElseIf tabs.SelectedTab.Equals(pageNozzle) Then
            saveFile.DefaultExt = ".tagnoz"
            saveFile.InitialDirectory = saveDirectory
            saveFile.Filter = "Tag Nozzle files|*.tagnoz"
            result = saveFile.ShowDialog()
            If result = vbOK Then
                ' Open the file
                Using output As FileStream = File.Open(saveFile.FileName, FileMode.Create)
                    xmlSer = New Xml.Serialization.XmlSerializer(GetType(NozzleData))
                    UpdateNozzleFromUI()
                    ' Write the file
                    xmlSer.Serialize(output, nozzle)
                    output.Close()
                End Using
            End If
        ElseIf tabs.SelectedTab.Equals(pageEnvironment) Then
            saveFile.DefaultExt = ".tagenv"
            saveFile.InitialDirectory = saveDirectory
            saveFile.Filter = "Tag Environment files|*.tagenv"
            result = saveFile.ShowDialog()
            If result = vbOK Then
                ' Open the file
                Using output As FileStream = File.Open(saveFile.FileName, FileMode.Create)
                    xmlSer = New Xml.Serialization.XmlSerializer(GetType(Environment))
                    UpdateEnvironmentFromUI()
                    ' Write the file
                    xmlSer.Serialize(output, environment)
                    output.Close()
                End Using
            End If
        ElseIf tabs.SelectedTab.Equals(pageOutput) Then
            saveFile.DefaultExt = ".tagout"
            saveFile.InitialDirectory = saveDirectory
            saveFile.Filter = "Tag Output Settings files|*.tagout"
            result = saveFile.ShowDialog()
            If result = vbOK Then
                ' Open the file
                Using output As FileStream = _
                     File.Open(saveFile.FileName, FileMode.Create)
                    xmlSer = New Xml.Serialization.XmlSerializer(GetType(VerticalProfile))
                    UpdateVerticalProfileFromUI()
                    ' Write the file
                    xmlSer.Serialize(output, verticalOutput)
                    output.Close()
                End Using
            End If
        ElseIf tabs.SelectedTab.Equals(pageSimulation) Then
            ' This tab writes simulation results rather than XML parameters. The work is passed to
            ' saveOutputFiles with the chosen path.
            saveFile.DefaultExt = String.Empty
            saveFile.InitialDirectory = saveDirectory
            saveFile.Filter = "Tag result files|*.txt"
            result = saveFile.ShowDialog()
            If result = vbOK Then
                saveOutputFiles(saveFile.FileName)
            End If
        End If
    End Sub

    Private Sub ExportLibraryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportLibraryToolStripMenuItem.Click
        Dim result As DialogResult
        Dim library As LibraryData

        saveFile.FileName = String.Empty
        ' Library files bundle the model and nozzle together. The nozzle combo and the bin-size
        ' dialog later reopen them as libraryDirectory plus the item name plus ".taglib", so an
        ' exported name appears there without its extension.
        saveFile.DefaultExt = ".taglib"
        saveFile.InitialDirectory = libraryDirectory
        saveFile.Filter = "Tag library files|*.taglib"
        result = saveFile.ShowDialog()
        If result = vbOK Then
            library = New LibraryData()
            ' Both objects are refreshed from the UI first, so the library matches the screen
            ' rather than the last run or load.
            UpdateModelFromUI()
            UpdateNozzleFromUI()
            library.Model = model
            library.Nozzle = nozzle
            library.Save(saveFile.FileName)
        End If
    End Sub

#End Region

#Region "Tab and Toolbar event handlers"

    Private Sub cmbNozzleFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNozzleFile.SelectedIndexChanged
        Dim file As String
        Dim library As LibraryData

        ' SelectedIndex is -1 when nothing is chosen, for example after the list is cleared. No
        ' file is opened in that case.
        If Me.cmbNozzleFile.SelectedIndex >= 0 Then
            file = Path.Combine(libraryDirectory, cmbNozzleFile.SelectedItem.ToString + ".taglib")
            library = LibraryData.Open(file)
            ' Loading a library entry only updates the model and nozzle controls. The model and
            ' nozzle objects change only on the next Update…FromUI call.
            UpdateUIFromModel(library.Model)
            UpdateUIFromNozzle(library.Nozzle)
        End If
    End Sub

    Private Sub tabs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabs.SelectedIndexChanged
        ' Visibility, enabled state and text are reset on every tab change, because the simulation
        ' tab hides Open and may disable Save.
        OpenParametersMenuItem.Visible = True
        SaveParametersMenuItem.Visible = True
        SaveParametersMenuItem.Enabled = True

        If tabs.SelectedTab.Equals(pageModel) Then
            OpenParametersMenuItem.Text = "Open model parameters..."
            SaveParametersMenuItem.Text = "Save model parameters..."
        ElseIf tabs.SelectedTab.Equals(pageNozzle) Then
            OpenParametersMenuItem.Text = "Open nozzle parameters..."
            SaveParametersMenuItem.Text = "Save nozzle parameters..."
        ElseIf tabs.SelectedTab.Equals(pageEnvironment) Then
            OpenParametersMenuItem.Text = "Open environment parameters..."
            SaveParametersMenuItem.Text = "Save environment parameters..."
        ElseIf tabs.SelectedTab.Equals(pageOutput) Then
            OpenParametersMenuItem.Text = "Open output parameters..."
            SaveParametersMenuItem.Text = "Save output parameters..."
        ElseIf tabs.SelectedTab.Equals(pageSimulation) Then
            OpenParametersMenuItem.Visible = False
            SaveParametersMenuItem.Text = "Save simulation output..."
            ' On the simulation tab, Save follows btnSaveSim. updateGrid enables it when results
            ' arrive, and resetSimulationPage(True) disables it again.
            SaveParametersMenuItem.Enabled = btnSaveSim.Enabled
        End If

    End Sub

    Private Sub ExitItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click, btnClose.Click
        Me.Close()
    End Sub

#End Region

#Region "Simulation functionality"

    ''' <summary>
    ''' The one button both starts and stops a run, depending on simulationInProgress.
    ''' </summary>
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        ' If not currently in simulation...
        If Not simulationInProgress Then
            ' workerThread is set to Nothing in simulate's Finally block. If it is still set, the
            ' previous thread has not finished its cleanup.
            If workerThread Is Nothing Then
                ' currently not running a simulation, create a new one...

                grdData.DataSource = Nothing

                ' All four parameter objects are filled from the UI before the thread starts, so
                ' the worker reads them without touching any control.
                UpdateModelFromUI()
                UpdateNozzleFromUI()
                UpdateEnvironmentFromUI()
                UpdateVerticalProfileFromUI()

                ' The flag is set before Start, so simulate's check after StartSimulation sees
                ' True unless the user presses Stop in between.
                simulationInProgress = True
                btnRun.Text = "Stop Simulation"
                tabs.SelectedTab = pageSimulation

                ' Start thread
                workerThread = New Thread(AddressOf simulate)
                ' BelowNormal priority lets the UI thread keep responding while the simulation
                ' runs.
                workerThread.Priority = ThreadPriority.BelowNormal
                workerThread.Start()


            Else
                ' Abort current thread
                workerThread.Abort()
            End If
        Else
            ' Stopping only clears the flag and shows a wait cursor. The worker's Finally block
            ' then calls resetSimulationPage(True), which restores the default cursor and discards
            ' the results.
            simulationInProgress = False
            Cursor = Cursors.WaitCursor
        End If
    End Sub

#End Region

#Region "Parameter Value Changes"

    ''' <summary>
    ''' Any edit to one of these numeric fields turns its text black, whatever colour it had before.
    ''' </summary>
    Private Sub nmb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nmbDropMax.ValueChanged, nmbGamma.ValueChanged, nmbBeta.ValueChanged, nmbH.ValueChanged, nmbNozzles.ValueChanged, nmbVh.ValueChanged, nmbWs.ValueChanged, nmbFs.ValueChanged, nmbCH.ValueChanged, nmbPsi.ValueChanged, nmbS.ValueChanged, nmbGh.ValueChanged, nmbNh.ValueChanged, nmbMaxsh.ValueChanged, nmbPd.ValueChanged, nmbNp2.ValueChanged, nmbXint.ValueChanged, nmbHvals.ValueChanged, nmbX.ValueChanged, nmbHint.ValueChanged, nmbDist.ValueChanged, nmbNangles1.ValueChanged, nmbNangles2.ValueChanged, nmbYbox.ValueChanged, nmbLpx.ValueChanged, nmbLpy.ValueChanged, nmbSSFy.ValueChanged, nmbSSFx.ValueChanged, nmbRhol.ValueChanged, nmbR0.ValueChanged, nmbVl0.ValueChanged, nmbC2.ValueChanged, nmbC1.ValueChanged, nmbQ.ValueChanged, nmbWtb.ValueChanged, nmbMdv.ValueChanged, nmbMds.ValueChanged, nmbDelta.ValueChanged
        Dim number As NumericUpDown = CType(sender, NumericUpDown)
        number.ForeColor = Color.Black
    End Sub

#End Region

#Region "Run Simulation"

    ''' <summary>
    ''' These delegates let the worker thread call form methods through Control.Invoke. Controls may
    ''' only be touched from the thread that created them.
    ''' </summary>
    Private Delegate Sub UpdateTableMethod(ByVal table As DataTable)
    Private Delegate Sub UpdateProgressMethod(ByVal message As String, ByVal progress As Integer)
    Private Delegate Sub ResetSimulation(ByVal clearResults As Boolean)


    ' Runs the simulation on the worker thread and passes the results to the grid
    Private Sub simulate()
        Try
            Dim dt As System.Data.DataTable
            Dim myDRow As System.Data.DataRow

            ' The handler is attached for each run and removed in Finally, so repeated runs never
            ' stack duplicate progress handlers.
            AddHandler model.progress, AddressOf progress
            model.StartSimulation(nozzle, environment, verticalOutput)

            ' If Stop cleared the flag while StartSimulation was running, no table is built or
            ' shown.
            If simulationInProgress Then
                ' result is indexed as (output column n, height step h), which matches the loops
                ' below.
                Dim result(,) As Single = model.CalculateVerticalProfile
                Dim uc As UpdateTableMethod

                dt = New DataTable()
                Dim h As Integer
                Dim n As Integer

                ' Column 0 holds the heights. Columns 1..np2 are headed n*pint; for example, np2 =
                ' 3 and pint = 5 give headers "5", "10" and "15".
                dt.Columns.Add(" ", GetType(System.Single))
                For n = 1 To verticalOutput.np2
                    dt.Columns.Add((n * model.pint).ToString, GetType(System.Single))
                Next
                ' h runs from 0 to nh+1, so nh = 10 gives 12 rows with heights 0, hint, …,
                ' 11*hint.
                For h = 0 To verticalOutput.nh + 1
                    myDRow = dt.NewRow()
                    myDRow(0) = model.hint * h
                    For n = 1 To verticalOutput.np2
                        myDRow(n) = result(n, h)
                    Next
                    dt.Rows.Add(myDRow)
                Next

                uc = New UpdateTableMethod(AddressOf updateGrid)

                ' Invoke runs updateGrid on the UI thread and waits for it, so the table is bound
                ' before Finally resets the page.
                grdData.Invoke(uc, New Object() {dt})
            End If
        Catch ex As ApplicationException
            MessageBox.Show(String.Concat("There was a problem running the simulation: ", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Dim rp As ResetSimulation = New ResetSimulation(AddressOf resetSimulationPage)

            RemoveHandler model.Progress, AddressOf progress
            ' Not simulationInProgress is True when the user stopped the run, so old results are
            ' cleared. After a normal finish it is False and the new grid is kept.
            btnRun.Invoke(rp, New Object() {Not simulationInProgress})
            simulationInProgress = False
            ' Clearing workerThread lets the next Run click create a new thread instead of taking
            ' the abort branch.
            workerThread = Nothing
        End Try
    End Sub

    Private Sub updateGrid(ByVal table As DataTable)
        grdData.DataSource = table
        grdData.AutoResizeColumns()
        ' Saving results becomes possible only once a table is bound. The menu item is enabled
        ' only while the simulation tab is showing, because tabs_SelectedIndexChanged updates it
        ' on tab changes.
        btnSaveSim.Enabled = True
        If tabs.SelectedTab.Equals(pageSimulation) Then
            SaveParametersMenuItem.Enabled = True
        End If
    End Sub

    Private Sub updateProgress(ByVal message As String, ByVal percentage As Integer)
        lblStatus.Text = message
        prgBar.Value = percentage
        ' Force the UI to show changes.
        Refresh()
    End Sub

    ''' <summary>
    ''' This runs both through Invoke from the worker and directly from the New command.
    ''' clearResults decides whether the grid and the save commands are reset.
    ''' </summary>
    Private Sub resetSimulationPage(ByVal clearResults As Boolean)
        btnRun.Text = "Run Simulation"
        prgBar.Value = 0
        lblStatus.Text = "progress"
        If clearResults Then
            btnSaveSim.Enabled = False
            If tabs.SelectedTab.Equals(pageSimulation) Then
                SaveParametersMenuItem.Enabled = False
            End If
            grdData.DataSource = Nothing
        End If
        Cursor = Cursors.Default
        Refresh()
    End Sub

#End Region


    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click


        ' New resets only the environment and output settings to the defaults of fresh objects. It
        ' leaves the model and nozzle fields alone, and it clears any simulation results.
        Me.UpdateUIFromEnvironment(New Environment())
        Me.UpdateUIFromVerticalProfile(New VerticalProfile())
        resetSimulationPage(True)

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        My.Forms.AboutBox.ShowDialog()
    End Sub



    

    Private Sub BinSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBinSize.Click
        Dim frmBins As BinSizeForm
        Dim file As String
        Dim library As LibraryData

        ' The bins come from the saved library file of the selected nozzle, not from unsaved
        ' edits; with no nozzle file selected there are none.
        If Me.cmbNozzleFile.SelectedIndex < 0 Then Return
        file = Path.Combine(libraryDirectory, cmbNozzleFile.SelectedItem.ToString + ".taglib")
        library = LibraryData.Open(file)

        ' The dialog starts from the bins stored in the library file. On OK, the converted bins
        ' replace those of the in-memory nozzle only, and the library file itself is not
        ' rewritten.
        frmBins = New BinSizeForm(library.Nozzle.Bins)
        If frmBins.ShowDialog() = vbOK Then
            nozzle.Bins = frmBins.convert()
            updateUIFromBins()
        End If
    End Sub

End Class
