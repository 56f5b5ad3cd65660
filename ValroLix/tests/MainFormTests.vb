Imports System.IO
Imports System.Windows.Forms
Imports Tag.DriftModel
Imports ValroLix
Imports Xunit

''' <summary>
''' xUnit tests that drive MainForm and BinSizeForm through their controls. Each test disposes its
''' form with Using. Any modal dialog is answered by an Answer or AnswerFileDialog timer armed
''' before the click that opens it, because PerformClick does not return until that dialog closes.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Collects the NumericUpDown controls directly in parent and then recurses into every child
    ''' control, so fields inside panels and tab pages are found too. A page that is not in the
    ''' form's control tree has to be passed in on its own.
    ''' </summary>
    Private Shared Function AllNumbers(ByVal parent As Control) As IEnumerable(Of NumericUpDown)
        Return parent.Controls.OfType(Of NumericUpDown).Concat(parent.Controls.Cast(Of Control).SelectMany(Function(c) AllNumbers(c)))
    End Function

    <Fact>
    Public Sub StartShowsTheShippedLibraryWithNoFieldOutOfRange()
        Using form As New MainForm()
            form.Show()
            ' These expected values are the fields of the shipped bcpcmedium library, which the
            ' form selects when it starts.
            Assert.Equal("bcpcmedium", form.cmbNozzleFile.SelectedItem)
            Assert.Equal(1.2D, form.nmbQ.Value)
            Assert.Equal(55D, Math.Round(form.nmbC1.Value, 4))
            Assert.Equal("Flat fan 110 03", form.lblNozzle.Text)
            Assert.Equal("3 bar", form.lblNozzlePressure.Text)
            Assert.Equal(15, form.lstDropsizes.Items.Count)
            ' Each drop-size list item is three numbers joined by tabs.
            Assert.Equal("20" & ControlChars.Tab & "0.54" & ControlChars.Tab & "4.6", form.lstDropsizes.Items(0))
            Assert.Equal(100D, form.nmbDropMax.Value)
            Assert.Equal(90D, form.nmbDelta.Value)
            Assert.Equal(0.5D, form.nmbYbox.Value)
            ' pageModel is not one of the tab pages at start, so its fields are reached through
            ' the second AllNumbers call below.
            Assert.DoesNotContain(form.tabs.TabPages.Cast(Of TabPage), Function(p) p Is form.pageModel)
            For Each number As NumericUpDown In AllNumbers(form).Concat(AllNumbers(form.pageModel))
                ' Red text marks a value that was clamped on opening, so no field may be red when
                ' the form starts fresh.
                Assert.NotEqual(Color.Red, number.ForeColor)
            Next
            Assert.True(form.btnVertical.Checked)
            Assert.False(form.btnArea.Enabled)
            Assert.False(form.nmbXint.Enabled)
            Assert.False(form.btnSaveSim.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ExportedLibraryHoldsTheFieldsAndCanBePicked()
        ' The file goes into the Library folder two levels above the test assembly's folder, where
        ' a new form lists it by name without the extension. Finally deletes it so other tests see
        ' only the shipped libraries.
        Dim exported As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "..", "..", "Library", "exported test.taglib")
        Try
            Using form As New MainForm()
                form.Show()
                form.nmbQ.Value = 2.4D
                form.nmbGamma.Value = 25
                ' The answer is armed first because the export's save dialog blocks PerformClick
                ' until it is closed.
                AnswerFileDialog(Path.GetFullPath(exported))
                form.ExportLibraryToolStripMenuItem.PerformClick()
            End Using
            Dim library As LibraryData = LibraryData.Open(exported)
            ' The 2.4 typed into nmbQ is written scaled, not as typed, so it is compared to eight
            ' decimal places.
            Assert.Equal(0.00004F, library.Nozzle.Q, 8)
            ' Above 1 gamma is read as a percentage.
            Assert.Equal(0.25F, library.Model.gamma)

            Using form As New MainForm()
                form.Show()
                ' A fresh form still starts on the shipped library, so the 2.4 below can come only
                ' from picking the exported file.
                Assert.Equal(1.2D, form.nmbQ.Value)
                form.cmbNozzleFile.SelectedItem = "exported test"
                Assert.Equal(2.4D, form.nmbQ.Value)
                Assert.Equal(0.25D, form.nmbGamma.Value)
            End Using
        Finally
            File.Delete(exported)
        End Try
    End Sub

    <Fact>
    Public Sub RunSimulationFillsTheGridAndEnablesSave()
        Using form As New MainForm()
            form.Show()
            ' RunSimulation lowers nmbDropMax to 10 to keep the run short. It then pumps messages
            ' until the grid is bound and the button reads Run again.
            Dim table As DataTable = RunSimulation(form)
            Assert.Same(form.pageSimulation, form.tabs.SelectedTab)
            ' A height column and one column a pole; heights 0 to nh + 1.
            Assert.Equal(11, table.Columns.Count)
            Assert.Equal(12, table.Rows.Count)
            ' The first pole column of the first height row must hold a positive value.
            Assert.True(CSng(table.Rows(0)(1)) > 0)
            Assert.True(form.btnSaveSim.Enabled)
            Assert.True(form.SaveParametersMenuItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StopEndsTheRunWithoutResults()
        Using form As New MainForm()
            form.Show()
            ' The first click starts the run and relabels the button Stop Simulation. A second
            ' click on the same button stops it.
            form.btnRun.PerformClick()
            Assert.Equal("Stop Simulation", form.btnRun.Text)
            form.btnRun.PerformClick()
            ' Pumping lets the worker's Invoke calls finish. A stopped run binds no grid, leaves
            ' Save disabled and leaves the status at "progress".
            PumpUntil(Function() form.btnRun.Text = "Run Simulation")
            Assert.Null(form.grdData.DataSource)
            Assert.False(form.btnSaveSim.Enabled)
            Assert.Equal("progress", form.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FileNewResetsEnvironmentAndOutputSettings()
        Using form As New MainForm()
            form.Show()
            form.nmbS.Value = 1D
            form.nmbNp2.Value = 3
            form.nmbQ.Value = 2D
            ' File New resets the environment value nmbS and the output value nmbNp2 to their
            ' defaults but keeps the nozzle's nmbQ at 2.
            form.NewToolStripMenuItem.PerformClick()
            Assert.Equal(0.5D, form.nmbS.Value)
            Assert.Equal(10D, form.nmbNp2.Value)
            Assert.Equal(2D, form.nmbQ.Value)
        End Using
    End Sub

    <Fact>
    Public Sub InputSetAndTabParametersAreSavedAndReopened()
        ' Each file test works in its own random temp folder and deletes it at the end.
        Dim folder As String = NewFolder()
        Using form As New MainForm()
            form.Show()
            form.nmbWs.Value = 3.5D
            form.nmbNp2.Value = 4
            AnswerFileDialog(Path.Combine(folder, "set.taginp"))
            ' The File menu Save writes the whole input set, with nmbWs at 3.5 and nmbNp2 at 4,
            ' before nmbS is changed.
            form.SaveToolStripMenuItem.PerformClick()
            form.tabs.SelectedTab = form.pageEnvironment
            form.nmbS.Value = 0.75D
            AnswerFileDialog(Path.Combine(folder, "env.tagenv"))
            ' The environment tab's own Save writes only an environment file, holding nmbS 0.75
            ' and nmbWs 3.5.
            form.btnSaveEnv.PerformClick()

            form.nmbWs.Value = 1D
            form.nmbS.Value = 1D
            AnswerFileDialog(Path.Combine(folder, "env.tagenv"))
            ' Opening the environment file restores both nmbS and nmbWs, so wind speed belongs to
            ' the environment.
            form.btnOpenEnv.PerformClick()
            Assert.Equal(0.75D, form.nmbS.Value)
            Assert.Equal(3.5D, form.nmbWs.Value)

            form.NewToolStripMenuItem.PerformClick()
            AnswerFileDialog(Path.Combine(folder, "set.taginp"))
            ' After New, opening the set gives back nmbWs and nmbNp2 as saved. nmbS shows 0.5
            ' because the set was saved before nmbS became 0.75.
            form.OpenToolStripMenuItem.PerformClick()
            Assert.Equal(3.5D, form.nmbWs.Value)
            Assert.Equal(0.5D, form.nmbS.Value)
            Assert.Equal(4D, form.nmbNp2.Value)
            Assert.Equal("bcpcmedium", form.cmbNozzleFile.SelectedItem)
        End Using
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub OpenedValuesOutOfRangeAreClampedAndShownRed()
        Dim folder As String = NewFolder()
        Using form As New MainForm()
            form.Show()
            Using output As FileStream = File.Create(Path.Combine(folder, "windy.tagenv"))
                ' Writes an Environment directly with XmlSerializer so that Ws3m can be 50, more
                ' than nmbWs allows.
                Dim xmlSer As New Xml.Serialization.XmlSerializer(GetType(Tag.DriftModel.Environment))
                xmlSer.Serialize(output, New Tag.DriftModel.Environment With {.Ws3m = 50})
            End Using
            form.tabs.SelectedTab = form.pageEnvironment
            AnswerFileDialog(Path.Combine(folder, "windy.tagenv"))
            ' With the environment tab selected, the Parameters Open command reads an environment
            ' file.
            form.OpenParametersMenuItem.PerformClick()
            Assert.Equal(form.nmbWs.Maximum, form.nmbWs.Value)
            Assert.Equal(Color.Red, form.nmbWs.ForeColor)
            ' An edit turns it black again.
            form.nmbWs.Value = 3
            Assert.Equal(Color.Black, form.nmbWs.ForeColor)
        End Using
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SimulationOutputIsSavedInTheChosenFolder()
        Dim folder As String = NewFolder()
        Using form As New MainForm()
            form.Show()
            RunSimulation(form)
            AnswerFileDialog(Path.Combine(folder, "run.txt"))
            ' Save runs only after RunSimulation because the button is disabled until a run has
            ' finished.
            form.btnSaveSim.PerformClick()
        End Using
        ' The run, inputs, output and vert_profile files take the chosen base name "run", while
        ' ground.txt keeps a fixed name. Ordinal sorting makes the order independent of the
        ' culture.
        Assert.Equal({"ground.txt", "run inputs.txt", "run output.txt", "run vert_profile.txt"},
                     Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        ' The first line of ground.txt holds 10 non-empty tab-separated fields.
        Assert.Equal(10, File.ReadAllLines(Path.Combine(folder, "ground.txt"))(0).Split({ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries).Length)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersion()
        Using form As New MainForm()
            form.Show()
            Dim shown As String = Nothing
            ' The handler records the About title and closes the box with OK. The menu click
            ' returns only after that, so shown is set when it is checked.
            Answer(Function(open As Form)
                       If TypeOf open IsNot AboutBox Then Return False
                       shown = CType(open, AboutBox).lblTitle.Text
                       CType(open, AboutBox).btnOK.PerformClick()
                       Return True
                   End Function)
            form.AboutToolStripMenuItem.PerformClick()
            Assert.Contains(My.Application.Info.Version.ToString, shown)
        End Using
    End Sub

    <Fact>
    Public Sub BinSizeDialogReplacesTheBinsFromTheCumulativeCurve()
        Using form As New MainForm()
            form.Show()
            ' Opens the bin dialog, generates bins of the given width and uses them.
            Dim useBinsOf = Sub(width As Integer)
                                Answer(Function(open As Form)
                                           If TypeOf open IsNot BinSizeForm Then Return False
                                           Dim bins As BinSizeForm = CType(open, BinSizeForm)
                                           bins.nmbBins.Value = width
                                           bins.btnGenerate.PerformClick()
                                           ' Use can be disabled after Generate. Close is clicked
                                           ' in that case so the dialog still shuts and the test
                                           ' does not hang.
                                           CType(If(bins.btnUse.Enabled, bins.btnUse, bins.btnClose), Button).PerformClick()
                                           Return True
                                       End Function)
                                form.btnBinSize.PerformClick()
                            End Sub
            useBinsOf(60)
            ' Parses each list item back into its midpoint, fraction and velocity.
            Dim rows = form.lstDropsizes.Items.Cast(Of String).Select(Function(item) item.Split(ControlChars.Tab).Select(Function(v) Single.Parse(v)).ToArray()).ToArray()
            ' Bins of 60 um from 0 to 600; the one past the old spectrum's end holds nothing and goes.
            Assert.Equal(10, rows.Length)
            ' The first 60 um bin spans 0 to 60, so its midpoint is 30.
            Assert.Equal(30.0F, rows(0)(0))
            ' The new bin ends halfway through the old 40-80 um bin: 0.54 + 2.47 / 2.
            Assert.Equal(1.775F, rows(0)(1), 4)
            Assert.Equal(4.9F, rows(0)(2), 4)
            ' The fractions of all new bins still add up to 100, to three decimals.
            Assert.Equal(100.0F, rows.Sum(Function(r) r(1)), 3)

            ' Bins of 10 um: the first midpoint, 5 um, lies below the old first one (20 um) and
            ' takes its velocity.
            useBinsOf(10)
            ' 0.135 is a quarter of 0.54: the 0 to 10 um bin takes 10 of the old first bin's 40
            ' um.
            Assert.Equal("5" & ControlChars.Tab & "0.135" & ControlChars.Tab & "4.6", form.lstDropsizes.Items(0))

            ' With no nozzle file selected there are no bins to change.
            form.cmbNozzleFile.SelectedIndex = -1
            ' No answer is armed because no dialog opens, and the list keeps its 10 um bins.
            form.btnBinSize.PerformClick()
            Assert.Equal("5" & ControlChars.Tab & "0.135" & ControlChars.Tab & "4.6", form.lstDropsizes.Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub BinSizeEditAfterAnEmptyEndStartsTheBinAtZero()
        ' BinSizeForm is built straight from two bins, without a MainForm.
        Using bins As New BinSizeForm(New List(Of DropletBin) From {New DropletBin(20, 40, 4), New DropletBin(60, 60, 6)})
            bins.Show()
            bins.nmbBins.Value = 40
            bins.btnGenerate.PerformClick()
            Dim grid As DataGridView = bins.grdBinSize
            ' Clears the first row's third cell. Committing an edit in the second row then
            ' recomputes that row's first and third cells, to 20 and 40.
            grid.Rows(0).Cells(2).Value = DBNull.Value
            grid.CurrentCell = grid.Rows(1).Cells(1)
            grid.BeginEdit(True)
            grid.EndEdit()
            Assert.Equal(20, grid.Rows(1).Cells(0).Value)
            Assert.Equal(40, grid.Rows(1).Cells(2).Value)
        End Using
    End Sub

End Class
