''' <summary>
''' Helpers both parts use: file places, number parsing, INI sections and a few form helpers.
''' </summary>
Friend Module Common

    ''' <summary>Lines of the INI section LoadHeadingData found last; GetInputLine reads them.</summary>
    Private SectionLines As New List(Of String)

    ''' <summary>
    ''' Marker values stored in place of a result, each far below any real value: 0 no result,
    ''' 1 not calculated, 2 out of range, 3 not valid. With threshold True the value returned lies
    ''' just above the marker, so "value > threshold" tells real results (and markers with a
    ''' smaller index) from it.
    ''' </summary>
    Friend Function GetSpecialOutputFlags(ByVal index As Integer, ByVal threshold As Boolean) As Double
        Dim marker As Double = -1.0E+30 * (index + 1)
        If threshold Then Return marker * 0.9999
        Return marker
    End Function

    Friend Sub ShowErrorMessage(ByVal ex As Exception, ByVal moduleName As String, ByVal procName As String)
        MsgBox("Error in " & moduleName & "." & procName & ":" & vbCrLf & ex.Message, _
               MsgBoxStyle.Exclamation, RENVEVIAAppName)
    End Sub

    Friend Sub Swap(Of T)(ByRef a As T, ByRef b As T)
        Dim temp As T = a
        a = b
        b = temp
    End Sub

    Friend Function Interpolate_Y(ByVal x As Double, ByVal x1 As Double, ByVal x2 As Double, _
                                  ByVal y1 As Double, ByVal y2 As Double) As Double
        Return y1 + (x - x1) * (y2 - y1) / (x2 - x1)
    End Function

    ''' <summary>
    ''' The full name of fileName in a folder: location 1 is the program's folder, 8 the Windows
    ''' folder, which here is a writable folder of the user's own. flag is not used.
    ''' </summary>
    Friend Function BuildFilePath(ByVal fileName As String, ByVal location As Integer, ByVal flag As Integer) As String
        Dim folder As String
        If location = 8 Then
            folder = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), RENVEVIAAppName)
            System.IO.Directory.CreateDirectory(folder)
        Else
            folder = System.AppDomain.CurrentDomain.BaseDirectory
        End If
        Return System.IO.Path.Combine(folder, fileName)
    End Function

    Friend Function FileExists(ByVal fileName As String) As Boolean
        Return System.IO.File.Exists(fileName)
    End Function

    Friend Function CInteger(ByVal text As String) As Integer
        Return CInt(Val(text))
    End Function

    Friend Function CBoolean(ByVal text As String) As Boolean
        Dim result As Boolean
        If Boolean.TryParse(Trim(text), result) Then Return result
        Return Val(text) <> 0
    End Function

    Friend Function CLong(ByVal text As String, ByVal showMessage As Boolean) As Long
        If showMessage AndAlso Not IsNumeric(text) Then MsgBox("'" & text & "' is not a number.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
        Return CLng(Val(text))
    End Function

    ''' <summary>
    ''' The number in text, or 0 where there is none; showMessage says so to the user, and
    ''' emptyIsError counts a blank text as no number.
    ''' </summary>
    Friend Function CDouble(ByVal text As String, ByVal showMessage As Boolean, ByVal emptyIsError As Boolean) As Double
        Dim result As Double
        If Trim(text) = "" AndAlso Not emptyIsError Then Return 0
        If Double.TryParse(Trim(text), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, result) Then Return result
        If showMessage Then MsgBox("'" & text & "' is not a number.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
        Return 0
    End Function

    ''' <summary>
    ''' Reads the open file fileNum from its start to the line heading, then keeps the lines up to
    ''' the next heading for GetInputLine. sectionLen is the number of lines kept, 0 when the
    ''' heading is missing.
    ''' </summary>
    Friend Sub LoadHeadingData(ByVal fileNum As Integer, ByVal heading As String, ByRef sectionLen As Long, ByVal showMissing As Boolean)
        Dim line As String
        Dim found As Boolean = False
        SectionLines.Clear()
        Seek(fileNum, 1)
        Do Until EOF(fileNum)
            line = Trim(LineInput(fileNum))
            If found Then
                If line.StartsWith("[") Then Exit Do
                If line <> "" Then SectionLines.Add(line)
            ElseIf String.Compare(line, heading, True) = 0 Then
                found = True
            End If
        Loop
        sectionLen = SectionLines.Count
        If Not found AndAlso showMissing Then
            MsgBox("Could not find " & heading & ".", MsgBoxStyle.Exclamation, RENVEVIAAppName)
        End If
    End Sub

    ''' <summary>
    ''' Finds "keyWord= value" in the section LoadHeadingData kept. buffer gets the value and
    ''' length its length; length is 0 when the key is missing.
    ''' </summary>
    Friend Sub GetInputLine(ByVal keyWord As String, ByRef length As Long, ByRef buffer As String, ByRef errLocation As String)
        length = 0
        buffer = ""
        For Each line As String In SectionLines
            Dim pos As Integer = line.IndexOf("="c)
            If pos > 0 AndAlso String.Compare(Trim(line.Substring(0, pos)), keyWord, True) = 0 Then
                buffer = Trim(line.Substring(pos + 1))
                length = Len(buffer)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The integer in buffer from the 1-based position initPos up to the next separator; endPos
    ''' is the separator's position (past the end for the last item).
    ''' </summary>
    Friend Sub GetIntegerData(ByVal buffer As String, ByRef initPos As Integer, ByVal sepType As sepTypeEnum, _
                              ByRef value As Integer, ByRef endPos As Integer)
        endPos = InStr(initPos, buffer, ",")
        If endPos = 0 Then endPos = Len(buffer) + 1
        value = CInteger(Mid(buffer, initPos, endPos - initPos))
    End Sub

    ''' <summary>
    ''' Splits the comma list in buffer into values(start), values(start + 1) ... as far as values
    ''' reaches. At least count items must be there; otherwise paramptr is the number of the first
    ''' missing item and errLocation says so. paramptr is 0 when all is well.
    ''' </summary>
    Friend Sub GetStringArray(ByVal buffer As String, ByVal start As Integer, ByVal count As Integer, _
                              ByRef values() As String, ByRef paramptr As Integer, ByRef errLocation As String)
        Dim items() As String = buffer.Split(","c)
        paramptr = 0
        For i As Integer = 0 To Math.Min(items.Length, values.Length - start) - 1
            values(start + i) = Trim(items(i))
        Next
        If items.Length < count Then
            paramptr = items.Length + 1
            errLocation = errLocation & ": item " & paramptr & " is missing"
        End If
    End Sub

    Friend Function GetRandomMultiplier(ByVal low As Double, ByVal high As Double) As Double
        Randomize()
        Return low + Rnd() * (high - low)
    End Function

    ''' <summary>
    ''' A String.Format pattern for one number: exponential 1 always exponential, 2 general
    ''' (exponential only where needed), otherwise fixed point; digits significant digits; a
    ''' non-zero alignment pads the number to a fixed width, right aligned.
    ''' </summary>
    Friend Function GenerateNumberFormat(ByVal exponential As Integer, ByVal alignment As Integer, ByVal digits As Integer) As String
        Dim pattern As String
        Select Case exponential
            Case 1 : pattern = "E" & Math.Max(digits - 1, 0)
            Case 2 : pattern = "G" & digits
            Case Else : pattern = "N" & Math.Max(digits - 1, 0)
        End Select
        If alignment <> 0 Then Return "{0," & (digits + 8) & ":" & pattern & "}"
        Return "{0:" & pattern & "}"
    End Function

    ''' <summary>The index of the checked button of an option group, 0 when none is.</summary>
    Friend Function GetOption(ByVal buttons() As RadioButton) As Integer
        For i As Integer = 0 To buttons.Length - 1
            If buttons(i).Checked Then Return i
        Next
        Return 0
    End Function

    Friend Sub SetFonts(ByVal frm As Form)
        frm.Font = New Font(SystemFonts.DefaultFont.FontFamily, 8.25F)
    End Sub

    ''' <summary>A fixed dialog, centred on its owner, without minimize, maximize or taskbar button.</summary>
    Friend Sub SetDialogStyle(ByVal frm As Form)
        frm.FormBorderStyle = FormBorderStyle.FixedDialog
        frm.MaximizeBox = False
        frm.MinimizeBox = False
        frm.ShowInTaskbar = False
        frm.StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>Waits for the given seconds while the windows keep painting.</summary>
    Friend Sub Delay(ByVal seconds As Double)
        Dim endTime As Date = Now.AddSeconds(seconds)
        Do While Now < endTime
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        Loop
    End Sub

End Module
