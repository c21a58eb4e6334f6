Public Class PrintGraphTests
    Implements IDisposable

    Private ReadOnly Main As StmCalcMain

    ' Range mode: 100 psia, 300 to 1170 deg. F by 30 (30 points), so the table spans pages.
    Public Sub New()
        Main = Startup.OpenMainWindow()
        Main.InputMode = inputmodeEnum.inputmode2ndRange
        Main.Property1Units = "psia"
        Main.Property2Units = "deg. F"
        Main.TXT_Property1Value1.Text = "100"
        Main.TXT_Property2Value1.Text = "300"
        Main.TXT_Property2Value2.Text = "1170"
        Main.TXT_Property2Inc.Text = "30"
        Main.BTN_Calculate.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ModelSavedFlag = True
        For Each f As GraphForm In Application.OpenForms.OfType(Of GraphForm)().ToList()
            f.Dispose()
        Next
        Main.Dispose()
    End Sub

    ''' <summary>Chooses the sections in the Print Content dialog, then draws every page as a bitmap.</summary>
    Private Function PrintPages(ByVal title As Boolean, ByVal table As Boolean, ByVal newPages As Boolean) As List(Of Bitmap)
        Using dialog As New PrintContentForm
            dialog.Show()
            dialog.LST_Sections.SetItemChecked(PRINT_TITLE, title)
            dialog.LST_Sections.SetItemChecked(PRINT_OUTPUT, table)
            dialog.CHK_NewPages.Checked = newPages
            dialog.BTN_OK.PerformClick()
        End Using
        Dim pages As New List(Of Bitmap)
        Using doc As New OutputPrintDocument
            doc.StartPrinting()
            Dim more As Boolean = True
            Do While more AndAlso pages.Count < 50
                Dim page As New Bitmap(850, 1100)
                Using g As Graphics = Graphics.FromImage(page)
                    g.Clear(Color.White)
                    more = doc.DrawPage(g, New Rectangle(100, 100, 650, 900))
                End Using
                pages.Add(page)
            Loop
        End Using
        Return pages
    End Function

    Private Shared Function InkBelow(ByVal page As Bitmap, ByVal top As Integer) As Boolean
        For y As Integer = top To page.Height - 1 Step 2
            For x As Integer = 0 To page.Width - 1 Step 2
                If page.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub PrintDocumentPagesHoldTheChosenSectionsOnly()
        Dim tableOnly As Integer = PrintPages(False, True, False).Count
        Assert.True(tableOnly > 1)
        Dim titleOnly As List(Of Bitmap) = PrintPages(True, False, False)
        Assert.Equal(1, titleOnly.Count)
        Assert.True(InkBelow(titleOnly(0), 100))
        Assert.False(InkBelow(titleOnly(0), 250))
        Assert.Equal(1 + tableOnly, PrintPages(True, True, True).Count)
        Dim together As List(Of Bitmap) = PrintPages(True, True, False)
        Assert.True(InkBelow(together(0), 250))
        Assert.InRange(together.Count, tableOnly, tableOnly + 1)
    End Sub

    ''' <summary>The title page's input lines, below the title and date, as PNG bytes.</summary>
    Private Shared Function InputLines(ByVal page As Bitmap) As Byte()
        Using lines As Bitmap = page.Clone(New Rectangle(0, 125, page.Width, 125), page.PixelFormat), png As New MemoryStream
            lines.Save(png, Imaging.ImageFormat.Png)
            Return png.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub PreviewTitleShowsTheValuesWhileItsDialogDisablesTheMainWindow()
        ' The preview is a dialog owned by the main window; its document draws while that window is disabled.
        Dim disabled As Boolean, titles As New List(Of Byte())
        Using preview As New Form
            AddHandler preview.Shown, Sub()
                                          disabled = Not Main.TXT_Property2Inc.Enabled
                                          titles.Add(InputLines(PrintPages(True, False, False)(0)))
                                          Main.TXT_Property2Inc.Text = "60"
                                          titles.Add(InputLines(PrintPages(True, False, False)(0)))
                                          preview.Close()
                                      End Sub
            preview.ShowDialog(Main)
        End Using
        Assert.True(disabled)
        Assert.NotEqual(titles(0), titles(1))
    End Sub

    ''' <summary>The grid's value of shown property k at range set n.</summary>
    Private Function Shown(ByVal k As Integer, ByVal n As Integer) As Double
        If Main.RowColumnOrder = rowcolEnum.rowcolColData Then Return CDbl(Main.GRD_Output(n, k).Value)
        Return CDbl(Main.GRD_Output(k, n).Value)
    End Function

    <Fact>
    Public Sub GraphTakesTheRangeResults()
        Dim enthalpy As Integer = PropOutputParams(propertyEnum.propertyEnthalpy).DisplayOrder
        Dim temperature As Integer = PropOutputParams(propertyEnum.propertyTemperature).DisplayOrder
        Main.SelectedProperty = propertyEnum.propertyEnthalpy
        ' Edited after the calculation: the graph keeps the calculated points.
        Main.TXT_Property2Value1.Text = "30"
        Main.BTN_Graph.PerformClick()
        Dim graph As GraphForm = Application.OpenForms.OfType(Of GraphForm)().Single()
        Assert.Equal(30, graph.XValues.Length)
        Assert.StartsWith("Temperature (deg. F)", graph.XLabel)
        Assert.StartsWith("Enthalpy (", graph.YLabel)
        For i As Integer = 0 To 29
            Assert.Equal(300 + 30 * i, graph.XValues(i), 6)
            Assert.Equal(Shown(temperature, i + 1), graph.XValues(i), 3)
            Dim h As Double = Shown(enthalpy, i + 1)
            Assert.InRange(graph.YValues(i), h - 0.001 * Math.Abs(h), h + 0.001 * Math.Abs(h))
        Next
    End Sub

    <Fact>
    Public Sub GraphWithoutRangeResultsSaysSo()
        Main.InputMode = inputmodeEnum.inputmodeSingle
        Using boxes As New MessageBoxes("OK")
            CreateGraph()
            Assert.Single(boxes.Texts)
        End Using
        Assert.Empty(Application.OpenForms.OfType(Of GraphForm)())
    End Sub
End Class
