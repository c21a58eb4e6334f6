' Plain in-memory stand-in for the Excel host API (Microsoft.Office.Interop.Excel), not the real thing.
' It holds cells, sheets, names and properties; formulas are stored, never evaluated.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlSheetType
        xlWorksheet = -4167
    End Enum

    Public Class Application
        Public ReadOnly Property AddIns As New AddIns
        Public ReadOnly Property COMAddIns As New Microsoft.Office.Core.COMAddIns
        Public Property ActiveWorkbook As Workbook
        Public Property ActiveCell As Range
        Public Property StatusBar As Object

        ''' <summary>No formula engine here: nothing to recalculate.</summary>
        Public Overridable Sub CalculateFull()
        End Sub

        ''' <summary>No help viewer here.</summary>
        Public Overridable Sub Help(Optional HelpFile As Object = Nothing, Optional HelpContextID As Object = Nothing)
        End Sub

        Public Event WorkbookOpen(Wb As Workbook)
        Public Event WorkbookActivate(Wb As Workbook)
        Public Event SheetActivate(Sh As Object)
    End Class

    Public Class AddIn
        Public Property Name As String
        Public Property Installed As Boolean
    End Class

    Public Class AddIns
        Implements IEnumerable
        Private ReadOnly list As New List(Of AddIn)

        ''' <summary>Registers the file; Name is the part after the last \ or /.</summary>
        Public Function Add(Filename As String, Optional CopyFile As Object = Nothing) As AddIn
            ' CopyFile is ignored and no file is looked for, unlike Excel, which fails when the
            ' file cannot be found.
            Dim a As New AddIn With {.Name = Filename.Substring(Filename.LastIndexOfAny({"\"c, "/"c}) + 1)}
            list.Add(a)
            Return a
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets
        Public Property ActiveSheet As Object
    End Class

    ''' <summary>The host adds sheets with Add(sheet).</summary>
    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly list As New List(Of Object)

        ''' <summary>
        ''' Appends whatever object is passed, where Excel's Add creates the sheet itself from
        ''' Before, After, Count and Type.
        ''' </summary>
        Public Function Add(sheet As Object) As Object
            list.Add(sheet)
            Return sheet
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly cells As New Dictionary(Of String, Range)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Names = New Names(Me)
        End Sub

        Public Property Name As String
        Public Property Type As XlSheetType = XlSheetType.xlWorksheet
        Public ReadOnly Property CustomProperties As New CustomProperties
        Public ReadOnly Property Names As Names

        ''' <summary>One cell by address ("G2"); the same Range object each time.</summary>
        Public Function Range(Cell1 As Object) As Range
            Dim r As Range = Nothing
            ' Any string is a key, so "A1:B2" is held as one cell; Excel parses the address and
            ' fails on an invalid one.
            If Not cells.TryGetValue(CStr(Cell1), r) Then
                r = New Range
                cells(CStr(Cell1)) = r
            End If
            Return r
        End Function
    End Class

    ''' <summary>A single cell.</summary>
    Public Class Range
        Public Property Value As Object
        Public Property Formula As Object

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>No function wizard here.</summary>
        Public Overridable Sub FunctionWizard()
        End Sub
    End Class

    Public Class CustomProperty
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class CustomProperties
        Implements IEnumerable
        Private ReadOnly list As New List(Of CustomProperty)

        Public Function Add(Name As String, Value As Object) As CustomProperty
            Dim p As New CustomProperty With {.Name = Name, .Value = Value}
            list.Add(p)
            Return p
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Name
        ''' <summary>Sheet-level names read "Sheet!Name", as in Excel.</summary>
        Public Property Name As String
    End Class

    Public Class Names
        Implements IEnumerable
        Private ReadOnly sheet As Worksheet
        Private ReadOnly list As New List(Of Name)

        Friend Sub New(sheet As Worksheet)
            Me.sheet = sheet
        End Sub

        Public Function Add(Name As String, RefersTo As Object, Optional Visible As Object = Nothing) As Name
            ' RefersTo and Visible are ignored, and a sheet name with spaces is not quoted as
            ' Excel does ('My Sheet'!Name).
            Dim n As New Name With {.Name = sheet.Name & "!" & Name}
            list.Add(n)
            Return n
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace
