Imports Newtonsoft.Json.Linq
Imports System.Net
Imports FirstFloor.ModernUI.Windows.Controls
Imports System.Windows
Imports System.Windows.Forms.Integration
Imports System.Windows.Controls
Imports Microsoft.Runtime.CompilerServices

Partial Module OtherApi
    Public IsCaptchaShow As Boolean = False
    Public IsAuthShow As Boolean = False
    Public md As ModernDialog

    Public AccessToken As String = ""

End Module
