Imports Tag.DriftModel
Public Class BinSizeForm
    Private table As DataTable
    Private oldBins As List(Of DropletBin)
    Private LastMidPoint As Single
    Private MinBinSize As Single
    Public Sub New(ByRef nozzleBins As List(Of DropletBin))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.oldBins = nozzleBins
        ' Size is read as the bin midpoint; the last old bin sets the range the new bins must
        ' reach.
        Me.LastMidPoint = oldBins(oldBins.Count - 1).Size
        ' Twice the first midpoint is the width of the first old bin, whose lower edge is 0; edits
        ' reject narrower bins.
        Me.MinBinSize = oldBins(0).Size * 2
    End Sub

    Private Sub BinSizeForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.table = New DataTable
        Me.table.Columns.Add("Mid Position", Type.GetType("System.Int32"))
        Me.table.Columns.Add("Bin Size", Type.GetType("System.Int32"))
        Me.table.Columns.Add("End Position", Type.GetType("System.Int32"))
        Me.grdBinSize.DataSource = Me.table
        Me.grdBinSize.Columns(2).ReadOnly = True

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub grdBinSize_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdBinSize.CellEndEdit


        Dim mid, end_, size As Integer
        mid = 0
        end_ = 0
        ' An empty cell reads as 0.
        size = If(IsDBNull(Me.grdBinSize.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), 0, CInt(Me.grdBinSize.Rows(e.RowIndex).Cells(e.ColumnIndex).Value))
        If e.RowIndex > 0 Then
            mid = If(IsDBNull(Me.grdBinSize.Rows(e.RowIndex - 1).Cells(0).Value), 0, CInt(Me.grdBinSize.Rows(e.RowIndex - 1).Cells(0).Value))
            end_ = If(IsDBNull(Me.grdBinSize.Rows(e.RowIndex - 1).Cells(2).Value), 0, CInt(Me.grdBinSize.Rows(e.RowIndex - 1).Cells(2).Value))
        End If

        If e.ColumnIndex = 0 Then
            ' The midpoint sits halfway across the bin, so width is twice its distance from the
            ' previous end; end 20 and mid 25 give size 10, end 30.
            Dim newSize As Integer = (size - end_) * 2
            If newSize >= MinBinSize Then
                Me.grdBinSize.Rows(e.RowIndex).Cells(1).Value = newSize
                Me.grdBinSize.Rows(e.RowIndex).Cells(2).Value = end_ + newSize
                end_ = CInt(Me.grdBinSize.Rows(e.RowIndex).Cells(2).Value)
                ' The grid's last row is the new-row entry, so the next row is only updated when
                ' it holds data.
                If e.RowIndex + 1 < (Me.grdBinSize.Rows.Count - 1) Then
                    Dim nextEnd As Integer = If(IsDBNull(Me.grdBinSize.Rows(e.RowIndex + 1).Cells(2).Value), 0, CInt(Me.grdBinSize.Rows(e.RowIndex + 1).Cells(2).Value))
                    ' The next row keeps its end, so its midpoint is re-centred between this row's
                    ' new end and that end, and its size spans the two.
                    Me.grdBinSize.Rows(e.RowIndex + 1).Cells(0).Value = end_ + (nextEnd - end_) / 2
                    Me.grdBinSize.Rows(e.RowIndex + 1).Cells(1).Value = nextEnd - end_
                End If
            ElseIf Not IsDBNull(Me.grdBinSize.Rows(e.RowIndex).Cells(1).Value) Then
                newSize = CInt(Me.grdBinSize.Rows(e.RowIndex).Cells(1).Value)
                Me.grdBinSize.Rows(e.RowIndex).Cells(0).Value = end_ + newSize / 2
            Else
                Me.grdBinSize.Rows(e.RowIndex).Cells(0).Value = DBNull.Value
            End If
        ElseIf e.ColumnIndex = 1 Then
            If size >= MinBinSize Then
                ' Made even for the same reason as in btnGenerate_Click, so the midpoint stays
                ' whole.
                If size Mod 2 = 1 Then
                    size = size + 1
                    Me.grdBinSize.Rows(e.RowIndex).Cells(1).Value = size
                End If
                Me.grdBinSize.Rows(e.RowIndex).Cells(2).Value = end_ + size
                Me.grdBinSize.Rows(e.RowIndex).Cells(0).Value = end_ + size / 2
                ' Later rows keep their sizes and shift along the chain of ends; Rows.Count - 2
                ' skips the new-row entry.
                For i As Integer = e.RowIndex + 1 To Me.grdBinSize.Rows.Count - 2
                    Dim currSize As Integer = If(IsDBNull(Me.grdBinSize.Rows(i).Cells(1).Value), 0, CInt(Me.grdBinSize.Rows(i).Cells(1).Value))
                    end_ = CInt(Me.grdBinSize.Rows(i - 1).Cells(2).Value)
                    Me.grdBinSize.Rows(i).Cells(0).Value = end_ + currSize / 2
                    Me.grdBinSize.Rows(i).Cells(2).Value = end_ + currSize
                Next
            ElseIf Not IsDBNull(Me.grdBinSize.Rows(e.RowIndex).Cells(0).Value) Then
                mid = CInt(Me.grdBinSize.Rows(e.RowIndex).Cells(0).Value)
                Me.grdBinSize.Rows(e.RowIndex).Cells(1).Value = (mid - end_) * 2
            Else
                Me.grdBinSize.Rows(e.RowIndex).Cells(1).Value = DBNull.Value

            End If
        End If
        Me.updateUI()
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        'updates data table with bins equally distributed over the range
        Dim newBinSize As Integer = Me.nmbBins.Value
        ' Widths are kept even so every midpoint, end plus half the width, is whole for the Int32
        ' columns; 7 becomes 8, giving mids 4, 12, 20.
        If newBinSize Mod 2 = 1 Then
            newBinSize += 1
        End If
        ' The +1 keeps the last midpoint at or above LastMidPoint even when CInt rounds down; 300
        ' at width 12 gives 26 bins ending at 312, last mid 306.
        Dim numBins As Integer = CInt(LastMidPoint / newBinSize) + 1


        Dim i As Integer
        ' Under Mono a bound grid drops the last of the rows added to its table, so the rows are
        ' added while it is unbound.
        Me.grdBinSize.DataSource = Nothing
        Me.table.Rows.Clear()
        Dim binEnd As Integer = 0
        For i = 0 To numBins - 1
            Me.table.Rows.Add(binEnd + newBinSize / 2, newBinSize, binEnd + newBinSize)
            binEnd = binEnd + newBinSize
        Next
        Me.grdBinSize.DataSource = Me.table
        Me.grdBinSize.Columns(2).ReadOnly = True

        Me.updateUI()


    End Sub
    ''' <summary>
    ''' Rows.Count - 2 is the last data row; the button is enabled only when that index reaches
    ''' nmbBins.Minimum and its midpoint covers LastMidPoint.
    ''' </summary>
    Private Sub updateUI()
        'enables / disables continue button depending upon whether the last bin (2nd from last as last is for totals) has a mid point greater than
        'the max in the old martix
        If Me.grdBinSize.Rows.Count - 2 >= Me.nmbBins.Minimum AndAlso _
             (Not IsDBNull(Me.grdBinSize.Rows(Me.grdBinSize.Rows.Count - 2).Cells(0).Value)) AndAlso _
                CInt(Me.grdBinSize.Rows(Me.grdBinSize.Rows.Count - 2).Cells(0).Value) >= Me.LastMidPoint Then
            Me.btnUse.Enabled = True
        Else
            Me.btnUse.Enabled = False
        End If

    End Sub
    Public Function convert() As List(Of DropletBin)
        '----------------DESCRIPTION------------------
        'Algorithm for changing particle size classification.
        'How it works:
        '1) bin bounds and cdf calculated for each bin
        '2) new classifcaiton scanned to see which old bins they fall within
        '3) new classifcation probabilites calculated proportionally from the old bins
        '4) new probabilities are deducted from each other to give density
        '5) any new classifications which fall beneath 0.5% are rejected (range set to this level)
        '6) Velocity of new classifications set
        '-----------------------------------------
        Dim newBins As New List(Of DropletBin)
        ' VB array bounds give these arrays oldBins.Count + 1 elements.
        Dim binBoundries(oldBins.Count) As Single
        Dim cdf(oldBins.Count) As Single 'vol frac less than bin upper bound
        Dim i As Integer
        For i = 0 To Me.table.Rows.Count - 1
            newBins.Add(New DropletBin(CSng(Me.table.Rows(i).Item(0)), 0.0, 0.0))
        Next
        'Finding upper bounds of old bins

        For i = 0 To oldBins.Count - 1
            If i = 0 Then
                binBoundries(i) = oldBins(i).Size * 2.0
                cdf(i) = oldBins(i).PercentageVolume
            Else
                ' Each old Size is a bin midpoint, so the upper bound is the previous bound plus
                ' twice the half-width; mids 5 and 15 give bounds 10 and 20.
                binBoundries(i) = binBoundries(i - 1) + (oldBins(i).Size - binBoundries(i - 1)) * 2.0
                cdf(i) = cdf(i - 1) + oldBins(i).PercentageVolume
            End If
        Next
        'scans for position of upper bound of new bins in old bins then calculates cdf of new bins, cacluates vol prob then calculates pdf
        Dim newUpperBound As Single
        Dim count As Integer = 0
        i = 0
        ' count is never reset, so table rows must be in ascending order of end.
        While i < newBins.Count And count < oldBins.Count
            newUpperBound = Me.table.Rows(i).Item(2)
            '----------If new range is within the 1st old bin then simple method to calculate fraction
            If newUpperBound <= binBoundries(0) Then
                ' Inside the first old bin the cdf is taken to grow linearly from 0 at size 0.
                newBins(i).PercentageVolume = newUpperBound * cdf(count) / binBoundries(count)
                i += 1
                Continue While
            End If
            '------------if new max range is within later bins the interpolates--------------
            'if upper bound bigger than largest bin then add next bin (count loop already ended at this level)
            While binBoundries(count) < newUpperBound And count < oldBins.Count - 1
                count += 1
            End While
            ' newUpperBound lies between binBoundries(count - 1) and binBoundries(count); past the
            ' last old bound the cdf stays at its end.
            Dim fraction As Single = (Math.Min(newUpperBound, binBoundries(count)) - binBoundries(count - 1)) * (cdf(count) - cdf(count - 1)) / (binBoundries(count) - binBoundries(count - 1))
            newBins(i).PercentageVolume = cdf(count - 1) + fraction
            i += 1
        End While
        'finds the pdf from the cdf
        For i = newBins.Count - 1 To 1 Step -1
            newBins(i).PercentageVolume = newBins(i).PercentageVolume - newBins(i - 1).PercentageVolume
        Next
        ' Only trailing bins below 0.005 are dropped; small bins further in stay.
        While newBins(newBins.Count - 1).PercentageVolume < 0.005
            newBins.RemoveAt(newBins.Count - 1)
        End While

        '----------Add velocities----------
        'find first non-blank velocity
        i = 0
        count = 0
        ' Old bins with zero velocity count as blank and are skipped.
        While oldBins(count).MeanVelocity = 0
            count += 1
        End While

        While i < newBins.Count
            ' count only moves forward, so new midpoints must ascend; it stops at the last old
            ' bin.
            While count < oldBins.Count - 1 AndAlso newBins(i).Size > oldBins(count).Size
                count += 1
            End While
            ' Below the first old midpoint there is no smaller old bin, so its velocity is taken.
            If newBins(i).Size = oldBins(count).Size Or count = 0 Then
                newBins(i).MeanVelocity = oldBins(count).MeanVelocity
            Else
                ' Linear between neighbouring old midpoints; velocities 2 at 10 and 4 at 20 give 3
                ' at 15.
                newBins(i).MeanVelocity = oldBins(count - 1).MeanVelocity + (oldBins(count).MeanVelocity - oldBins(count - 1).MeanVelocity) * (newBins(i).Size - oldBins(count - 1).Size) / (oldBins(count).Size - oldBins(count - 1).Size)
            End If
            i += 1
        End While
        Return newBins
    End Function

End Class
