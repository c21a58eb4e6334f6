''' <summary>The HASP USB licence key: its kinds and the session on it.</summary>
Friend Module USBKeyMod

    Friend Enum renveviaHASPKeyType As Integer
        renveviaHASPNoKey = -1
    End Enum

    ''' <summary>Logs in to the USB key for the product; True when the key grants it.</summary>
    Friend Function LogInToUSBKey(ByVal product As Integer) As Boolean
        Return HaspKey.LogIn(product)
    End Function

    Friend Sub LogOutFromUSBKey()
        HaspKey.LogOut()
    End Sub

End Module
