' Stand-in for Infralution.Licensing (the licence-key library): EncryptedLicenseProvider.GetLicense never
' finds a licence, so the program always runs on its own unregistered/trial path; EvaluationMonitor counts
' the days since the program was first run on this machine. Only the members the program calls.

Namespace Infralution.Licensing

    Public Class EncryptedLicense

        Private _productInfo As String = ""
        Private _licenseKey As String = ""

        Public ReadOnly Property ProductInfo As String
            Get
                Return _productInfo
            End Get
        End Property

        Public ReadOnly Property LicenseKey As String
            Get
                Return _licenseKey
            End Get
        End Property

        ' a short checksum of the text (hex of its CRC-16)
        Public Shared Function Checksum(ByVal text As String) As String
            Dim crc As Integer = &HFFFF
            For Each b As Byte In System.Text.Encoding.UTF8.GetBytes("" & text)
                crc = crc Xor b
                For i As Integer = 1 To 8
                    If (crc And 1) = 1 Then crc = (crc >> 1) Xor &HA001 Else crc = crc >> 1
                Next
            Next
            Return crc.ToString("X4")
        End Function

    End Class

    Public Class EncryptedLicenseProvider

        ' no licence key is accepted here
        Public Function GetLicense(ByVal licenseParameters As String, ByVal licenseFile As String) As EncryptedLicense
            Return Nothing
        End Function

    End Class

    Public Class EvaluationMonitor

        Private _firstUse As Date
        Private _invalid As Boolean

        ' the first day of use is kept in a file under the user's application data, named by the key
        Public Sub New(ByVal evaluationKey As String)
            Dim folder As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Infralution")
            Dim file As String = System.IO.Path.Combine(folder, "eval" & EncryptedLicense.Checksum(evaluationKey) & ".dat")
            Try
                If System.IO.File.Exists(file) Then
                    _firstUse = Date.FromBinary(CLng(System.IO.File.ReadAllText(file)))
                Else
                    System.IO.Directory.CreateDirectory(folder)
                    _firstUse = Date.Today
                    System.IO.File.WriteAllText(file, CStr(_firstUse.ToBinary()))
                End If
                If _firstUse > Date.Now Then _invalid = True
            Catch
                _firstUse = Date.Today
                _invalid = True
            End Try
        End Sub

        Public ReadOnly Property DaysInUse As Integer
            Get
                Return CInt(Math.Floor((Date.Today - _firstUse.Date).TotalDays)) + 1
            End Get
        End Property

        Public ReadOnly Property Invalid As Boolean
            Get
                Return _invalid
            End Get
        End Property

    End Class

End Namespace
