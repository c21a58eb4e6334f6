''' <summary>
''' Printing of the main window: the printable sections (PrintFormats), the Print Content dialog
''' and the print preview.
''' </summary>
Friend Module PrintRoutines

    ' Indexes of MainForm.PrintFormats.
    Friend Const PRINT_TITLE As Integer = 0
    Friend Const PRINT_OUTPUT As Integer = 1

    ''' <summary>
    ''' The ReDim upper bound PRINT_OUTPUT gives one entry per index constant. Both sections start
    ''' checked and share a page. A new section needs a higher bound here and a matching Case in
    ''' DrawPage.
    ''' </summary>
    Friend Sub SetupPrintFormatting()
        ReDim MainForm.PrintFormats(PRINT_OUTPUT)
        MainForm.PrintFormats(PRINT_TITLE).Name = "Title and Inputs"
        MainForm.PrintFormats(PRINT_TITLE).Flag = True
        MainForm.PrintFormats(PRINT_OUTPUT).Name = "Output Table"
        MainForm.PrintFormats(PRINT_OUTPUT).Flag = True
        MainForm.PrintSectionsOnNewPages = False
    End Sub

    Friend Sub PrintContentDialog()
        ' The Using block disposes the form after the modal dialog closes. Only the OK handler
        ' copies the choices back to MainForm, so Cancel leaves them unchanged.
        Using F As New PrintContentForm
            F.ShowDialog(MainForm)
        End Using
    End Sub

    Friend Sub ShowPrintPreview()
        Try
            ' The preview raises BeginPrint, then calls PrintPage repeatedly while HasMorePages is
            ' True. Both objects are disposed when the dialog closes.
            Using doc As New OutputPrintDocument, dlg As New PrintPreviewDialog
                doc.DocumentName = RENVEVIAAppName
                dlg.Document = doc
                dlg.Width = 800
                dlg.Height = 700
                dlg.ShowDialog(MainForm)
            End Using
        Catch ex As Exception
            ' Any exception from building or showing the preview is reported here instead of being
            ' propagated.
            ShowErrorMessage(ex, "PrintRoutines", "ShowPrintPreview")
        End Try
    End Sub

End Module

''' <summary>Choose the sections to print and whether each starts a new page.</summary>
Friend Class PrintContentForm
    Inherits Form

    ''' <summary>
    ''' Item i of this list matches PrintFormats(i), because the constructor adds items in array
    ''' order. BTN_OK_Click relies on that match.
    ''' </summary>
    Friend LST_Sections As New CheckedListBox With {.Location = New Point(12, 12), .Size = New Size(236, 64), .CheckOnClick = True}
    Friend CHK_NewPages As New CheckBox With {.Location = New Point(12, 84), .Size = New Size(236, 20), .Text = "Print sections on new pages"}
    Friend WithEvents BTN_OK As New Button With {.Location = New Point(92, 114), .Text = "OK", .DialogResult = DialogResult.OK}
    Friend BTN_Cancel As New Button With {.Location = New Point(173, 114), .Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Print Content"
        SetDialogStyle(Me)
        ClientSize = New Size(260, 148)
        Controls.AddRange(New Control() {LST_Sections, CHK_NewPages, BTN_OK, BTN_Cancel})
        AcceptButton = BTN_OK
        CancelButton = BTN_Cancel
        SetFonts(Me)
        For Each Section As FlagNameType In MainForm.PrintFormats
            LST_Sections.Items.Add(Section.Name, Section.Flag)
        Next
        CHK_NewPages.Checked = MainForm.PrintSectionsOnNewPages
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        ' The list holds exactly the items added in PrintFormats order, so the item index can be
        ' used as the array index.
        For i As Integer = 0 To LST_Sections.Items.Count - 1
            MainForm.PrintFormats(i).Flag = LST_Sections.GetItemChecked(i)
        Next
        MainForm.PrintSectionsOnNewPages = CHK_NewPages.Checked
    End Sub
End Class

''' <summary>
''' The chosen sections of the main window as pages: title and inputs, then the output grid
''' (first row and column repeated on each page; rows, then blocks of columns, run onto further
''' pages).
''' </summary>
Friend Class OutputPrintDocument
    Inherits System.Drawing.Printing.PrintDocument

    Private ReadOnly TitleFont As New Font("Arial", 14, FontStyle.Bold)
    Private ReadOnly TextFont As New Font("Arial", 9)
    ''' <summary>
    ''' Sections holds the PrintFormats indexes of the checked sections. SectionIndex, TableRow and
    ''' TableCol are the position that carries over from one page to the next.
    ''' </summary>
    Private Sections As New List(Of Integer)
    Private SectionIndex, TableRow, TableCol As Integer

    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        ' Without this reset, a second run over the same document would begin at the finished
        ' position and print nothing. The preview's own print button starts such a second run.
        StartPrinting()
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        ' MarginBounds excludes the margins. Returning True makes PrintDocument call OnPrintPage
        ' again for another page.
        e.HasMorePages = DrawPage(e.Graphics, e.MarginBounds)
    End Sub

    ''' <summary>Starts again at the first chosen section.</summary>
    Friend Sub StartPrinting()
        Sections.Clear()
        ' If no section is checked, Sections is empty and DrawPage returns False at once, which
        ' leaves a single blank page.
        For i As Integer = 0 To MainForm.PrintFormats.Length - 1
            If MainForm.PrintFormats(i).Flag Then Sections.Add(i)
        Next
        SectionIndex = 0
        ' Counting starts at 1 because row 0 and column 0 are headers that DrawTable repeats on
        ' every page.
        TableRow = 1
        TableCol = 1
    End Sub

    ''' <summary>Draws the next page inside area; True while more pages follow.</summary>
    Friend Function DrawPage(ByVal g As Graphics, ByVal area As Rectangle) As Boolean
        Dim y As Single = area.Top
        Do While SectionIndex < Sections.Count
            Dim done As Boolean = True
            ' The title always finishes on one page, so done stays True. Only the table can return
            ' False and continue on a later page.
            Select Case Sections(SectionIndex)
                Case PRINT_TITLE : DrawTitle(g, area, y)
                Case PRINT_OUTPUT : done = DrawTable(g, area, y)
            End Select
            If Not done Then Return True
            SectionIndex += 1
            ' When sections go on new pages, finishing a section that has a successor ends this
            ' page. The next call starts again with y at area.Top.
            If SectionIndex < Sections.Count AndAlso MainForm.PrintSectionsOnNewPages Then Return True
            ' Leaves one blank text line between sections that share a page.
            y += TextFont.GetHeight(g)
        Loop
        Return False
    End Function

    Private Sub DrawTitle(ByVal g As Graphics, ByVal area As Rectangle, ByRef y As Single)
        Dim lines As New List(Of String)
        With MainForm
            lines.Add(.LBL_PropertySource.Text & " " & .LBL_PropertySourceName.Text)
            lines.Add("Input Mode: " & .TAB_InputMode.SelectedTab.Text)
            lines.Add(InputLine(.Property1Name, .Property1Units, .LBL_Property1Value1, .TXT_Property1Value1, _
                .LBL_Property1Value2, .TXT_Property1Value2, .LBL_Property1Inc, .TXT_Property1Inc))
            lines.Add(InputLine(.Property2Name, .Property2Units, .LBL_Property2Value1, .TXT_Property2Value1, _
                .LBL_Property2Value2, .TXT_Property2Value2, .LBL_Property2Inc, .TXT_Property2Inc))
            If .LBL_DemoInfo.Visible Then lines.Add(.LBL_DemoInfo.Text)
        End With
        g.DrawString(RENVEVIAAppName, TitleFont, Brushes.Black, area.Left, y)
        ' With Far alignment, the text ends at area.Right, so the date sits flush right on the
        ' title line.
        g.DrawString(Now.ToString("g"), TextFont, Brushes.Black, area.Right, y, New StringFormat With {.Alignment = StringAlignment.Far})
        y += TitleFont.GetHeight(g) * 1.5F
        For Each line As String In lines
            g.DrawString(line, TextFont, Brushes.Black, area.Left, y)
            y += TextFont.GetHeight(g)
        Next
    End Sub

    ''' <summary>"Name (units):  1st Value: 100  Increment: 5" from the value boxes in use.</summary>
    Private Function InputLine(ByVal name As String, ByVal units As String, ByVal ParamArray labelsAndBoxes() As Control) As String
        ' For example, "Pressure" with "psia" gives "Pressure (psia):", and empty units give
        ' "Pressure:".
        Dim text As String = name & If(units = "", ":", " (" & units & "):")
        ' The arguments come as label/box pairs. A pair is included only when its box is visible.
        For i As Integer = 0 To labelsAndBoxes.Length - 1 Step 2
            If labelsAndBoxes(i + 1).Visible Then
                text &= "  " & labelsAndBoxes(i).Text & " " & labelsAndBoxes(i + 1).Text
            End If
        Next
        Return text
    End Function

    ''' <summary>Draws what fits of the grid from TableRow/TableCol on; True when all is drawn.</summary>
    Private Function DrawTable(ByVal g As Graphics, ByVal area As Rectangle, ByRef y As Single) As Boolean
        Dim Grid As DataGridView = MainForm.GRD_Output
        ' An empty grid, or one holding only the header column, has nothing to print, so the
        ' section counts as done.
        If Grid.RowCount = 0 OrElse Grid.ColumnCount < 2 Then Return True
        Dim NRows As Integer = Grid.RowCount, NCols As Integer = Grid.ColumnCount
        ' The whole grid is measured on every page. Each column then keeps one width, so columns
        ' line up across pages.
        Dim Cells(NRows - 1, NCols - 1) As String
        Dim Widths(NCols - 1), Heights(NRows - 1) As Single
        For r As Integer = 0 To NRows - 1
            For c As Integer = 0 To NCols - 1
                Cells(r, c) = If(Grid(c, r).FormattedValue, "").ToString()
                Dim Sz As SizeF = g.MeasureString(Cells(r, c), TextFont)
                ' The extra 8 covers the 4-unit inset on each side that Inflate(-4, 0) applies
                ' before the text is drawn.
                Widths(c) = Math.Max(Widths(c), Sz.Width + 8)
                Heights(r) = Math.Max(Heights(r), Sz.Height + 4)
            Next
        Next
        ' This page's columns: column 0, then as many from TableCol as fit the width.
        Dim LastCol As Integer = TableCol
        ' Column TableCol is always taken, even when it is wider than the area, so each page
        ' advances.
        Dim Width As Single = Widths(0) + Widths(TableCol)
        ' For example, with area width 600, Widths(0) = 100 and columns 1 to 3 each 200: 100 + 200
        ' = 300, adding column 2 gives 500, and column 3 would give 700. LastCol is therefore 2,
        ' and the next block starts at column 3.
        Do While LastCol + 1 < NCols AndAlso Width + Widths(LastCol + 1) <= area.Width
            LastCol += 1
            Width += Widths(LastCol)
        Loop
        ' Row 0 heads every page; at least one further row goes on a page that starts empty.
        If y > area.Top AndAlso TableRow < NRows AndAlso y + Heights(0) + Heights(TableRow) > area.Bottom Then Return False
        Dim RowsOnPage As New List(Of Integer)
        RowsOnPage.Add(0)
        Dim Bottom As Single = y + Heights(0)
        ' The Count = 1 test forces one data row onto the page even if that row is too tall for
        ' the remaining space.
        Do While TableRow < NRows AndAlso (RowsOnPage.Count = 1 OrElse Bottom + Heights(TableRow) <= area.Bottom)
            RowsOnPage.Add(TableRow)
            Bottom += Heights(TableRow)
            TableRow += 1
        Loop
        ' Column 0, then TableCol to LastCol.
        Dim Cols(LastCol - TableCol + 1) As Integer
        For i As Integer = 1 To Cols.Length - 1
            Cols(i) = TableCol + i - 1
        Next
        Dim Right As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
        Dim Left As New StringFormat With {.LineAlignment = StringAlignment.Center}
        For Each r As Integer In RowsOnPage
            Dim X As Single = area.Left
            For Each c As Integer In Cols
                Dim Box As New RectangleF(X, y, Widths(c), Heights(r))
                ' The border uses the full box. Only the text area is narrowed afterwards.
                g.DrawRectangle(Pens.Black, Box.X, Box.Y, Box.Width, Box.Height)
                Box.Inflate(-4, 0)
                ' Header cells in row 0 and column 0 are left-aligned, and values are
                ' right-aligned.
                g.DrawString(Cells(r, c), TextFont, Brushes.Black, Box, If(c = 0 Or r = 0, Left, Right))
                X += Widths(c)
            Next
            y += Heights(r)
        Next
        ' Rows remain in this column block, so the next page continues from TableRow with the same
        ' TableCol.
        If TableRow < NRows Then Return False
        ' Every row of the last column block has been drawn, so the table is complete.
        If LastCol + 1 >= NCols Then Return True
        ' The next block of columns starts on a new page from the first row.
        TableCol = LastCol + 1
        TableRow = 1
        Return False
    End Function
End Class
