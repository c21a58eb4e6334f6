''' <summary>Technical Support: the add-in's ribbon calls Version.ShowSupportForm, the desktop's Help menu ShowSupportForm.</summary>
Friend Module Version

    Friend Sub ShowSupportForm()

        Dim supportForm As New SupportForm
        supportForm.ShowDialog()

    End Sub

End Module
