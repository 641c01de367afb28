' Stand-in for Xceed SmartUI for .NET (commercial WinForms components, not available here).
' SyviVex only sets the licence key; no SmartUI component is used, so nothing else is here.
Namespace Xceed.SmartUI

    Public NotInheritable Class Licenser
        Private Shared mvarLicenseKey As String

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Any key is accepted when set; no SmartUI component exists here to check it against.
        ''' </summary>
        Public Shared Property LicenseKey() As String
            Get
                Return mvarLicenseKey
            End Get
            Set(ByVal Value As String)
                mvarLicenseKey = Value
            End Set
        End Property
    End Class

End Namespace
