' Stand-in for LogicNP CryptoLicensing (outside licensing library that can't be had here): it holds no validation key,
' so no licence code is ever valid and none is ever kept or active.
Namespace LogicNP.CryptoLicensing
    Public Enum LicenseStatus
        Valid
        NotFound
        Invalid
    End Enum

    Public Class CryptoLicense
        Public Property LicenseCode As String = ""

        Public ReadOnly Property Status As LicenseStatus
            Get
                If LicenseCode = "" Then Return LicenseStatus.NotFound
                Return LicenseStatus.Invalid
            End Get
        End Property

        ' Reads the licence kept on this computer; none is ever kept.
        Public Function Load() As Boolean
            Return False
        End Function

        ' Keeps a valid licence; reached only with a valid one, which never occurs.
        Public Sub Save()
            If Status <> LicenseStatus.Valid Then Throw New InvalidOperationException("No valid licence to keep.")
        End Sub

        ' Takes the active licence off this computer; reached only with a valid one, which never occurs.
        Public Sub Remove()
            If Status <> LicenseStatus.Valid Then Throw New InvalidOperationException("No active licence to remove.")
        End Sub
    End Class
End Namespace
