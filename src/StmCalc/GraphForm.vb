''' <summary>
''' Draws a line graph of range results in a window of its own. CreateGraph builds a GraphForm and
''' calls LoadRangeResults, which takes the x values from RangeXValues and lists the shown
''' properties that are not text-only; if it returns False, the form is disposed and a message shows
''' instead. Choosing a property in the list runs LoadYValues, which reads that property's row or
''' column of SteamMod.ResultsMatrix, and then repaints. OnPaint scales both arrays into a plot box
''' with fixed margins, so YValues is sized to match XValues and stays Nothing until a property is
''' chosen.
''' </summary>
Friend Module GraphRoutines
    Friend Sub CreateGraph()
        Dim F As New GraphForm
        If Not F.LoadRangeResults() Then
            F.Dispose()
            MsgBox("There are no range results to graph. Calculate a range first.", MsgBoxStyle.Information, RENVEVIAAppName)
            Exit Sub
        End If
        F.Show(MainForm)
    End Sub
End Module

''' <summary>
''' A range calculation's results: one output property (chosen in the list) against the stepped
''' input property, property 2, drawn with GDI+.
''' </summary>
Friend Class GraphForm
    Inherits Form

    ''' <summary>
    ''' XValues come from LoadRangeResults; YValues is refilled by LoadYValues on each new choice,
    ''' one value per x value.
    ''' </summary>
    Friend XValues(), YValues() As Double
    Friend XLabel, YLabel As String
    ''' <summary>
    ''' WithEvents lets CMB_Property_SelectedIndexChanged use Handles, so each change of selection
    ''' reloads and redraws.
    ''' </summary>
    Friend WithEvents CMB_Property As New RENVEVIAComboBox With {.Location = New Point(70, 10), .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New()
        Text = RENVEVIAAppName & " - Graph"
        ClientSize = New Size(640, 480)
        MinimumSize = New Size(320, 240)
        BackColor = Color.White
        ' ResizeRedraw repaints the whole client area on resize, because the plot box is sized
        ' from ClientSize; double buffering keeps that repaint from flickering.
        ResizeRedraw = True
        DoubleBuffered = True
        Controls.Add(New Label With {.Text = "Property:", .Location = New Point(10, 13), .AutoSize = True})
        Controls.Add(CMB_Property)
        SetFonts(Me)
    End Sub

    ''' <summary>Takes the x values and the plottable properties of the range results; False when there are none.</summary>
    Friend Function LoadRangeResults() As Boolean
        ' Only a range stepped on property 2 has x values to plot, and an empty grid means nothing
        ' has been calculated yet.
        If MainForm.InputMode <> inputmodeEnum.inputmode2ndRange OrElse MainForm.GRD_Output.RowCount = 0 Then Return False
        ' The x values are the ones CalculateOutput_Range stepped property 2 through.
        XValues = RangeXValues
        XLabel = AxisLabel(MainForm.Property2Name, MainForm.Property2Units)
        For k As Integer = 1 To OutputData.ShownParameters.Length - 1
            Dim prop As Integer = OutputData.ShownParameters(k).PropertyIndex
            If Not PropOutputParams(prop).TextOnlyOutput Then
                CMB_Property.Items.Add(New RENVEVIAComboBox.ListItem(PropOutputParams(prop).OutputCtrlName, prop))
            End If
        Next
        CMB_Property.RENVEVIAListSetSelectedItem(MainForm.SelectedProperty)
        ' If MainForm's selected property is not in the list, the first item is chosen; that
        ' change raises SelectedIndexChanged, which loads YValues.
        If CMB_Property.SelectedIndex < 0 AndAlso CMB_Property.Items.Count > 0 Then CMB_Property.SelectedIndex = 0
        Return CMB_Property.SelectedIndex >= 0
    End Function

    Private Sub CMB_Property_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Property.SelectedIndexChanged
        LoadYValues(CInt(CMB_Property.RENVEVIAListSelectedValue()))
        Invalidate()
    End Sub

    ''' <summary>The property's results at each range set; markers (no valid value) become NaN.</summary>
    Private Sub LoadYValues(ByVal prop As Integer)
        ' Slot 0 of ShownParameters is unused, so the search starts at 1; k is the property's row
        ' or column in ResultsMatrix.
        Dim k As Integer = 1
        Do While OutputData.ShownParameters(k).PropertyIndex <> prop
            k += 1
        Loop
        ReDim YValues(XValues.Length - 1)
        For i As Integer = 0 To YValues.Length - 1
            Dim v As Double
            ' This reads the layout CalcASME97Props writes, with range set i+1 as the other index.
            ' For example, the third set of the property at position 2 is ResultsMatrix(2, 3) when
            ' the data is in columns and ResultsMatrix(3, 2) otherwise.
            If MainForm.RowColumnOrder = rowcolEnum.rowcolColData Then
                v = SteamMod.ResultsMatrix(k, i + 1)
            Else
                v = SteamMod.ResultsMatrix(i + 1, k)
            End If
            ' Values at or below the special-output flag are markers, not results; as NaN they are
            ' left out of both the limits and the points.
            YValues(i) = If(v > GetSpecialOutputFlags(0, True), v, Double.NaN)
        Next
        YLabel = AxisLabel(PropOutputParams(prop).OutputCtrlName, OutputData.ShownParameters(k).Units)
        Text = RENVEVIAAppName & " - " & PropOutputParams(prop).OutputCtrlName & " vs. " & MainForm.Property2Name
    End Sub

    Private Shared Function AxisLabel(ByVal name As String, ByVal units As String) As String
        Return If(String.IsNullOrEmpty(units), name, name & " (" & units & ")")
    End Function

    Private Shared Sub GetLimits(ByVal values() As Double, ByRef lo As Double, ByRef hi As Double)
        lo = Double.MaxValue
        hi = Double.MinValue
        For Each v As Double In values
            If Not Double.IsNaN(v) Then
                lo = Math.Min(lo, v)
                hi = Math.Max(hi, v)
            End If
        Next
        ' If every value is NaN, lo stays above hi and the axis falls back to 0 to 1.
        If lo > hi Then lo = 0 : hi = 1
        ' A single distinct value, such as 5, becomes 4 to 6, so the scaling in OnPaint never
        ' divides by zero.
        If lo = hi Then lo -= 1 : hi += 1
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If YValues Is Nothing Then Return
        Dim g As Graphics = e.Graphics
        ' The margins are 90 on the left for the y tick labels, 30 on the right, 50 at the top and
        ' 60 at the bottom for the x labels.
        Dim plot As New Rectangle(90, 50, ClientSize.Width - 120, ClientSize.Height - 110)
        If plot.Width < 20 OrElse plot.Height < 20 Then Return
        Dim xLo, xHi, yLo, yHi As Double
        GetLimits(XValues, xLo, xHi)
        GetLimits(YValues, yLo, yHi)
        Dim centre As New StringFormat With {.Alignment = StringAlignment.Center}
        Dim rightAlign As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.DrawRectangle(Pens.Black, plot)
        ' This draws six grid lines at fifths of each axis, with labels interpolated linearly; for
        ' x from 100 to 600 the labels are 100, 200, … 600.
        For i As Integer = 0 To 5
            Dim px As Single = plot.Left + plot.Width * i / 5.0F
            Dim py As Single = plot.Bottom - plot.Height * i / 5.0F
            g.DrawLine(Pens.LightGray, px, plot.Top, px, plot.Bottom)
            g.DrawLine(Pens.LightGray, plot.Left, py, plot.Right, py)
            g.DrawString((xLo + (xHi - xLo) * i / 5).ToString("G5"), Font, Brushes.Black, px, plot.Bottom + 4, centre)
            g.DrawString((yLo + (yHi - yLo) * i / 5).ToString("G5"), Font, Brushes.Black, plot.Left - 4, py, rightAlign)
        Next
        g.DrawString(XLabel, Font, Brushes.Black, plot.Left + plot.Width / 2.0F, plot.Bottom + 24, centre)
        ' Saving and restoring the state keeps the rotation on the y label only; after the -90°
        ' turn the label reads upward, centred at x = 14.
        Dim state As Drawing2D.GraphicsState = g.Save()
        g.TranslateTransform(14, plot.Top + plot.Height / 2.0F)
        g.RotateTransform(-90)
        g.DrawString(YLabel, Font, Brushes.Black, 0, 0, centre)
        g.Restore(state)
        Dim points As New List(Of PointF)
        For i As Integer = 0 To XValues.Length - 1
            If Not Double.IsNaN(YValues(i)) Then
                ' Each point maps linearly into the box. For example, x = 350 on a 100 to 600 axis
                ' in a box 500 wide lands 250 right of plot.Left; y grows upward from plot.Bottom.
                points.Add(New PointF(CSng(plot.Left + plot.Width * (XValues(i) - xLo) / (xHi - xLo)), _
                                      CSng(plot.Bottom - plot.Height * (YValues(i) - yLo) / (yHi - yLo))))
            End If
        Next
        ' DrawLines needs at least two points. Points dropped as NaN leave no break, so the line
        ' joins their neighbours.
        If points.Count > 1 Then g.DrawLines(Pens.Blue, points.ToArray())
        For Each p As PointF In points
            g.FillEllipse(Brushes.Blue, p.X - 3, p.Y - 3, 6, 6)
        Next
    End Sub
End Class
