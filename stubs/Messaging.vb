' Stand-in for the application framework the program is written on: its message localization.
Imports System.Globalization

Namespace MicroFour.StrataFrame.Messaging
    Public Enum MessageKeyDataType
        SystemMessageKey
    End Enum
End Namespace

Namespace MicroFour.StrataFrame.UI
    Public NotInheritable Class Localization
        Public Shared Property MessageKeyType As Messaging.MessageKeyDataType
        Public Shared Property MessageLocaleID As Integer

        ''' <summary>
        ''' The language id in force for the application key. No language is ever chosen for a key
        ''' here, so it is the current UI culture's.
        ''' </summary>
        Public Shared Function GetActiveLanguage(ByVal applicationKey As String) As Integer
            Return CultureInfo.CurrentUICulture.LCID
        End Function
    End Class
End Namespace

Namespace MicroFour.StrataFrame.Security
    Public Class PermissionInfo
    End Class
End Namespace
