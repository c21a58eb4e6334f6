Friend Class MultipleSolutionResultsForm

    ' This form is used when looking up data
    ' when the PT, HX, SX, TX, PX, VX, specify a value and value with the
    ' units of X. X can be any of the following units:
    ' H, U, V, G, S, L, A, or other units that are a product or quotient of these units 
    ' (e.g. Cv). The form requests the user to select the desired solution.


    Private OPT_Solution() As RadioButton

    ''' <summary>
    ''' Fills both group boxes from indexes 1 and 2 of MultTemperature and MultPressure. Both values
    ''' of one solution share one format.
    ''' </summary>
    Private Sub MultipleSolutionResultsForm_Load( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        Dim Format1, Format2 As String

        ' Assign option button group array.
        OPT_Solution = New RadioButton() {OPT_Solution0, OPT_Solution1}

        SetFonts(Me)

        ' Create output number formats for saturated vapor and liquid values.
        Format1 = GenerateNumberFormat(1, 1, 5)
        Format2 = GenerateNumberFormat(2, 2, 5)
        ' Put values in groupboxes.
        LBL_TSat1.Text = "TSat = " & _
            String.Format(Format1, MultTemperature(1))
        LBL_PSat1.Text = "PSat = " & _
            String.Format(Format1, MultPressure(1))
        LBL_TSat2.Text = "TSat = " & _
            String.Format(Format2, MultTemperature(2))
        LBL_PSat2.Text = "PSat = " & _
            String.Format(Format2, MultPressure(2))

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub BTN_OK_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles BTN_OK.Click

        ' OPT_Solution0 is labelled Solution 1, so adding 1 gives solution number 1 or 2, the same
        ' indexes used for MultTemperature and MultPressure.
        EnthalpyRange = GetOption(OPT_Solution) + 1

        ' DialogResult OK tells the caller that a choice was stored in EnthalpyRange.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

End Class
