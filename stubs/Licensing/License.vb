' Stand-in for the outside licensing library's license classes (EncryptedLicense,
' EncryptedLicenseProvider, LicenseInstallForm). It grants no license: no license file is ever
' read as valid and no key can be installed, so ToolBox always runs as an evaluation.
Imports System.Windows.Forms

Public Class EncryptedLicense
End Class

Public Class EncryptedLicenseProvider

    ''' <summary>
    ''' Always Nothing: this stand-in can't check a license.
    ''' </summary>
    Public Function GetLicense(ByVal licenseParameters As String, ByVal licenseFile As String) As EncryptedLicense
        Return Nothing
    End Function

End Class

Public Class LicenseInstallForm

    ''' <summary>
    ''' Says that no key can be installed and returns Nothing.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal productName As String, ByVal webSite As String, ByVal licenseFile As String) As EncryptedLicense
        MessageBox.Show("License keys can't be installed in this build.", productName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return Nothing
    End Function

End Class
