''' <summary>
''' Answers the message boxes the program shows while a test runs, the way a user would click,
''' and keeps their texts. Under Mono a message box is a modal form in Application.OpenForms;
''' a timer on the test's UI thread finds it, reads its text and clicks the chosen button.
''' </summary>
Friend Class MessageBoxes
    Implements IDisposable

    Friend ReadOnly Texts As New List(Of String)
    Friend Answer As String = "OK"
    Private WithEvents Poll As New System.Windows.Forms.Timer With {.Interval = 50}

    Friend Sub New(Optional ByVal answer As String = "OK")
        Me.Answer = answer
        Poll.Start()
    End Sub

    Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.GetType().Name <> "MessageBoxForm" Then Continue For
            Texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
            For Each c As Control In f.Controls
                If TypeOf c Is Button AndAlso (c.Text = Answer OrElse f.Controls.OfType(Of Button)().Count() = 1) Then
                    CType(c, Button).PerformClick()
                    Exit For
                End If
            Next
        Next
    End Sub

    Friend ReadOnly Property AllText() As String
        Get
            Return String.Join(vbLf, Texts)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Stop()
        Poll.Dispose()
    End Sub
End Class
