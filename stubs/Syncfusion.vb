' Stands in for Syncfusion.Licensing (Syncfusion Essential Studio), not served here.
' src/ calls only SyncfusionLicenseProvider.RegisterLicense (MainForm8.2.vb); Syncfusion.XlsIO is
' imported by several files but none of its members is used, so it gets nothing here.
' The licence is the library's own: the key is taken and nothing is checked.
Namespace Syncfusion.Licensing
    Public NotInheritable Class SyncfusionLicenseProvider
        Private Sub New()
        End Sub

        Public Shared Sub RegisterLicense(ByVal licenseKey As String)
        End Sub
    End Class
End Namespace
