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

        ''' <summary>Number of CalculateFull calls (no formula engine here).</summary>
        Public Property CalculateFullCount As Integer
        Public Property LastHelpFile As Object
        Public Property LastHelpContextID As Object

        Public Sub CalculateFull()
            CalculateFullCount += 1
        End Sub

        Public Sub Help(Optional HelpFile As Object = Nothing, Optional HelpContextID As Object = Nothing)
            LastHelpFile = HelpFile
            LastHelpContextID = HelpContextID
        End Sub

        Public Event WorkbookOpen(Wb As Workbook)
        Public Event WorkbookActivate(Wb As Workbook)
        Public Event SheetActivate(Sh As Object)

        ''' <summary>The host opens a workbook: it becomes active; WorkbookOpen, then WorkbookActivate.</summary>
        Public Sub PerformWorkbookOpen(wb As Workbook)
            ActiveWorkbook = wb
            RaiseEvent WorkbookOpen(wb)
            RaiseEvent WorkbookActivate(wb)
        End Sub

        ''' <summary>The user selects a sheet of the active workbook.</summary>
        Public Sub PerformSheetActivate(sheet As Object)
            ActiveWorkbook.ActiveSheet = sheet
            RaiseEvent SheetActivate(sheet)
        End Sub
    End Class

    Public Class AddIn
        Public Property Name As String
        Public Property FullName As String
        Public Property Installed As Boolean
    End Class

    Public Class AddIns
        Implements IEnumerable
        Private ReadOnly list As New List(Of AddIn)

        ''' <summary>Registers the file; Name is the part after the last \ or /.</summary>
        Public Function Add(Filename As String, Optional CopyFile As Object = Nothing) As AddIn
            Dim a As New AddIn With {.FullName = Filename, .Name = Filename.Substring(Filename.LastIndexOfAny({"\"c, "/"c}) + 1)}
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
        Public Property FunctionWizardCount As Integer

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub FunctionWizard()
            FunctionWizardCount += 1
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
        Public Property RefersTo As Object
    End Class

    Public Class Names
        Implements IEnumerable
        Private ReadOnly sheet As Worksheet
        Private ReadOnly list As New List(Of Name)

        Friend Sub New(sheet As Worksheet)
            Me.sheet = sheet
        End Sub

        Public Function Add(Name As String, RefersTo As Object, Optional Visible As Object = Nothing) As Name
            Dim n As New Name With {.Name = sheet.Name & "!" & Name, .RefersTo = RefersTo}
            list.Add(n)
            Return n
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace
