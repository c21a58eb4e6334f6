''' <summary>
''' Output files: the output grid (its header row and column hold the names and units) as a text
''' report, or as comma-separated text for spreadsheets.
''' </summary>
Friend Module OutputFiles

    Friend Const OUTPUT_FILTER As String = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
    Friend Const EXPORT_FILTER As String = "Comma Separated Values (*.csv)|*.csv|All Files (*.*)|*.*"

    ''' <summary>The file Save Output writes to; "" until Save Output As names one.</summary>
    Friend OutputFileName As String = ""

    Friend Sub SaveOutputDialog()
        If OutputFileName = "" Then
            SaveOutputAsDialog()
        Else
            SaveOutput(OutputFileName)
        End If
    End Sub

    Friend Sub SaveOutputAsDialog()
        Dim name As String = AskFileName(New SaveFileDialog, OUTPUT_FILTER, OutputFileName)
        If name <> "" AndAlso SaveOutput(name) Then OutputFileName = name
    End Sub

    Friend Sub ExportOutputDialog()
        Dim name As String = AskFileName(New SaveFileDialog, EXPORT_FILTER, "")
        If name <> "" Then ExportOutput(name)
    End Sub

    ''' <summary>The grid's cell texts, one line per grid row, each text on one line.</summary>
    Friend Function GridTexts() As String()()
        Dim grid As DataGridView = MainForm.GRD_Output
        Dim rows(grid.RowCount - 1)() As String
        For r As Integer = 0 To grid.RowCount - 1
            ReDim rows(r)(grid.ColumnCount - 1)
            For c As Integer = 0 To grid.ColumnCount - 1
                rows(r)(c) = Trim(Replace(Replace(Convert.ToString(grid.Rows(r).Cells(c).FormattedValue), vbCr, ""), vbLf, " "))
            Next
        Next
        Return rows
    End Function

    ''' <summary>The property source, then the grid in columns: names left aligned, values right aligned.</summary>
    Friend Function SaveOutput(ByVal fileName As String) As Boolean
        Dim rows()() As String = GridTexts()
        Dim widths(MainForm.GRD_Output.ColumnCount - 1) As Integer
        For Each row As String() In rows
            For c As Integer = 0 To row.Length - 1
                widths(c) = Math.Max(widths(c), row(c).Length)
            Next
        Next
        Dim report As New System.Text.StringBuilder
        report.AppendLine(MainForm.LBL_PropertySource.Text & " " & MainForm.LBL_PropertySourceName.Text).AppendLine()
        For Each row As String() In rows
            For c As Integer = 0 To row.Length - 1
                report.Append(If(c = 0, row(c).PadRight(widths(c)), "  " & row(c).PadLeft(widths(c))))
            Next
            report.AppendLine()
        Next
        Return WriteOutput(fileName, report.ToString())
    End Function

    ''' <summary>The grid as comma-separated lines; a text holding a comma or quote is quoted.</summary>
    Friend Function ExportOutput(ByVal fileName As String) As Boolean
        Dim text As New System.Text.StringBuilder
        For Each row As String() In GridTexts()
            For c As Integer = 0 To row.Length - 1
                If row(c).IndexOfAny({","c, """"c}) >= 0 Then row(c) = """" & Replace(row(c), """", """""") & """"
            Next
            text.AppendLine(String.Join(",", row))
        Next
        Return WriteOutput(fileName, text.ToString())
    End Function

    Private Function WriteOutput(ByVal fileName As String, ByVal text As String) As Boolean
        Try
            IO.File.WriteAllText(fileName, text)
            Return True
        Catch ex As Exception
            MsgBox("Could not write " & fileName & "." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, RENVEVIAAppName)
            Return False
        End Try
    End Function

End Module
