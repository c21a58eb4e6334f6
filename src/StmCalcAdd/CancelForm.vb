''' <summary>
''' Provides a wait window whose Show methods each record a usage mode in FormUsage before
''' displaying it, while SetLabel changes the message shown. ShowStartupMessage also chooses a
''' startup or protection-check title and pumps the message queue so the window paints before the
''' caller's license search runs. Loading applies fonts and clears PrimeLabel and NumFormLoad.
''' </summary>
Friend Class CancelForm
	''' <summary>
	''' Stays in the standard modeless mode until one of the Show methods replaces it.
	''' </summary>
	Private FormUsage As formusageEnum = formusageEnum.formusageStandardModeless
	Friend HelpTopic As Long
	Friend PrimeLabel As String

	Private NumFormLoad As Integer

	'Standard CancelForm use:
	Private Enum formusageEnum
		formusageStandardModeless
		formusageKbaseBuild
		formusageKbaseRead
		formusageKbaseValidate
		formusageStartupMessage
	End Enum

    Friend Sub ShowStartupMessage(ByVal AtStartup As Boolean)
        '/// In application startup mode (gets the license)

        FormUsage = formusageEnum.formusageStartupMessage
        LBL_Info.Text = "Looking for application license. " & "This may take a minute or two. Please wait."
        If AtStartup Then
            Me.Text = RENVEVIAAppNameVer & " Startup"
        Else
            Me.Text = RENVEVIAAppNameVer & " Protection Check"
        End If
        Me.Show()
        ' Without DoEvents the new window may not be drawn while the caller keeps the thread busy.
        System.Windows.Forms.Application.DoEvents()
    End Sub


    Friend Sub SetLabel(ByVal newLabel As String)

        LBL_Info.Text = newLabel
    End Sub

    Friend Sub ShowInitiateReadKbase()

        FormUsage = formusageEnum.formusageKbaseRead
        Me.Show()
    End Sub

    Friend Sub ShowKbaseValidate()

        FormUsage = formusageEnum.formusageKbaseValidate
        Me.Show()
    End Sub

    Friend Sub ShowInitiateBuildKbase()

        FormUsage = formusageEnum.formusageKbaseBuild
        Me.Show()
    End Sub

    Private Sub CancelForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' PrimeLabel and NumFormLoad are cleared each time the form is loaded. FormUsage keeps the
        ' mode the Show method set.
        PrimeLabel = ""
        NumFormLoad = 0

        SetFonts(Me)

    End Sub

End Class
