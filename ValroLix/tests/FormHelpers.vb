Imports System.Windows.Forms
Imports Xunit

Friend Module FormHelpers

    ' Processes the window's messages, the worker thread's Invoke calls among them, until done.
    Friend Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As DateTime = DateTime.Now.AddSeconds(60)
        While Not done() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done(), "timed out")
    End Sub

    ' Answers the next modal window that handle accepts: the dialog's own message loop runs the
    ' timer that looks for it.
    Friend Sub Answer(ByVal handle As Func(Of Form, Boolean))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If handle(open) Then
                                           timer.Dispose()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ' Types a path into the next open or save dialog and accepts it.
    Friend Sub AnswerFileDialog(ByVal path As String)
        Answer(Function(open As Form)
                   If open.GetType().Name <> "DialogForm" Then Return False
                   open.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   CType(open.AcceptButton, Button).PerformClick()
                   Return True
               End Function)
    End Sub

    Friend Function NewFolder() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    Friend Function RunSimulation(ByVal form As ValroLix.MainForm) As DataTable
        form.nmbDropMax.Value = 10
        form.btnRun.PerformClick()
        PumpUntil(Function() form.grdData.DataSource IsNot Nothing AndAlso form.btnRun.Text = "Run Simulation")
        Return CType(form.grdData.DataSource, DataTable)
    End Function

End Module
