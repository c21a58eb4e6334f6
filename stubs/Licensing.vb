' Stand-ins for the licence services the program asks: the CrypKey licence file (and its trial
' licence), eLicense, and the HASP USB key. The real services can't be had here. Each finds no
' licence and refuses every check, always.

''' <summary>The CrypKey licence file: none is ever found, the trial is never valid.</summary>
Friend NotInheritable Class CrypKey

    Friend Shared Function OpenLicenseFile(ByVal licenseFile As String) As Boolean
        Return False
    End Function

    ''' <summary>Holder line 1..3 of an open licence file: there is none.</summary>
    Friend Shared Function GetUserInfo(ByVal index As Integer) As String
        Return ""
    End Function

    Friend Shared Function CheckLicense(ByVal product As Integer) As Boolean
        Return False
    End Function

    Friend Shared Function TrialIsValid() As Boolean
        Return False
    End Function

    Friend Shared Sub EndSession()
    End Sub

End Class

''' <summary>eLicense: no licence is ever granted.</summary>
Friend NotInheritable Class ELicense

    Friend Shared Function CheckLicense(ByVal product As Integer) As Boolean
        Return False
    End Function

    Friend Shared Sub EndSession()
    End Sub

End Class

''' <summary>The HASP USB key: no key is ever found, so no log-in succeeds.</summary>
Friend NotInheritable Class HaspKey

    Friend Shared Function LogIn(ByVal product As Integer) As Boolean
        Return False
    End Function

    Friend Shared Sub LogOut()
    End Sub

End Class
