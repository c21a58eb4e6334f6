Public Class ProjectFileTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly Boxes As New MessageBoxes("Cancel")
    Private ReadOnly Windows As New List(Of Form)

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Dispose()
        ModelSavedFlag = True
        For Each w As Form In Windows
            w.Dispose()
        Next
        Directory.Delete(Folder, True)
    End Sub

    Private Function CalculatedWindow() As StmCalcMain
        Dim w As StmCalcMain = Startup.OpenMainWindow()
        Windows.Add(w)
        w.Property1Units = "MPa"
        Calculate("1", "400")
        Assert.True(w.GRD_Output.RowCount > 1)
        Return w
    End Function

    Private Function Cells(ByVal w As StmCalcMain) As List(Of String)
        Return (From r As DataGridViewRow In w.GRD_Output.Rows, c As DataGridViewCell In r.Cells
                Select Trim(Convert.ToString(c.FormattedValue))).ToList()
    End Function

    <Fact>
    Public Sub SavedProjectOpensIntoFreshWindowWithSameInputsAndResults()
        Dim a As StmCalcMain = CalculatedWindow()
        a.CM_MenuStrip_NBS.PerformClick()
        ' Output preferences the project saves and the fresh window's start does not share.
        OutputData.Digits = 3
        OutputData.RowColOrder(0) = rowcolEnum.rowcolRowData
        a.BTN_Calculate.PerformClick()
        Dim results As List(Of String) = Cells(a)
        Dim project As String = Path.Combine(Folder, "case.stm")
        Assert.True(ProjectFiles.SaveProject(project))
        Assert.Equal("&1 " & project, a.RecentFile(0))
        Assert.EndsWith("case.stm", a.Text)

        Dim b As StmCalcMain = Startup.OpenMainWindow()
        Windows.Add(b)
        CalcASME = True
        ProjectFiles.ReadRecentFiles()
        b.CM_MenuStrip_RecentFile1.PerformClick()
        Assert.False(CalcASME)
        Assert.Equal("MPa", b.Property1Units)
        Assert.Equal("400", b.TXT_Property2Value1.Text)
        Assert.EndsWith("case.stm", b.Text)
        b.BTN_Calculate.PerformClick()
        Assert.Equal(results, Cells(b))
        Assert.Empty(Boxes.Texts)
        File.Delete(project)
        b.CM_MenuStrip_RecentFile1.PerformClick()
        Assert.Single(Boxes.Texts)
        Assert.Equal("&1 " & project, b.RecentFile(0))
    End Sub

    <Fact>
    Public Sub NewAndExitWithUnsavedChangesAskAndCancelKeepsEverything()
        Dim w As StmCalcMain = CalculatedWindow()
        ModelSavedFlag = False
        Dim results As List(Of String) = Cells(w)
        w.CM_MenuStrip_New.PerformClick()
        w.Close()
        Assert.Equal(2, Boxes.Texts.Count)
        Assert.False(w.IsDisposed)
        Assert.False(ModelSavedFlag)
        Assert.Equal("1", w.TXT_Property1Value1.Text)
        Assert.Equal(results, Cells(w))
    End Sub

    <Fact>
    Public Sub SaveAndExportOutputWriteTheGridAndReportUnwritablePaths()
        Dim w As StmCalcMain = CalculatedWindow()
        Dim report As String = Path.Combine(Folder, "out.txt"), sheet As String = Path.Combine(Folder, "out.csv")
        Assert.True(OutputFiles.SaveOutput(report))
        Assert.True(OutputFiles.ExportOutput(sheet))
        Dim lines() As String = File.ReadAllLines(report)
        Dim parser As New FileIO.TextFieldParser(sheet)
        parser.SetDelimiters(",")
        For Each row As DataGridViewRow In w.GRD_Output.Rows
            Dim fields() As String = parser.ReadFields()
            For Each c As DataGridViewCell In row.Cells
                Dim text As String = Trim(Convert.ToString(c.FormattedValue))
                Assert.Equal(text, fields(c.ColumnIndex))
                Assert.Contains(text, lines(row.Index + 2))
            Next
        Next
        parser.Close()
        Assert.False(OutputFiles.SaveOutput(Path.Combine(Folder, "none", "x.txt")))
        Assert.False(ProjectFiles.SaveProject(Path.Combine(Folder, "none", "x.stm")))
        Assert.Equal(2, Boxes.Texts.Count)
    End Sub

End Class
