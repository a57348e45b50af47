Partial Module Module1
    ' Help > Register: the licence code entered is kept only when CryptoLicensing finds it valid.
    Public Sub GetLIcenseInfo()
        Dim Lic As New CryptoLicense
        Lic.LicenseCode = Trim(InputBox("Enter the licence code you received:", "Register"))
        If Lic.LicenseCode = "" Then Exit Sub
        If Lic.Status = LicenseStatus.Valid Then
            Lic.Save()
            MsgBox("Thank you, the program is registered.", vbInformation, "Registered")
        Else
            MsgBox("This licence code is not valid (" & Lic.Status.ToString & ").", vbExclamation, "Not Registered")
        End If
    End Sub

    ' Help > Deactivate: takes the licence active on this computer off it.
    Public Sub DeactivateLicense()
        Dim Lic As New CryptoLicense
        If Lic.Load() AndAlso Lic.Status = LicenseStatus.Valid Then
            Lic.Remove()
            MsgBox("The licence is deactivated on this computer.", vbInformation, "Deactivated")
        Else
            MsgBox("No licence is active on this computer.", vbExclamation, "Not Deactivated")
        End If
    End Sub
End Module
