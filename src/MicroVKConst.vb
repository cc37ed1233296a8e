''' <summary>
''' Central settings: constant API and long-poll versions, plus a service access token picked at
''' compile time by IsTrial. Also holds an image file-dialog filter and shared flags that other code
''' may change at runtime.
''' </summary>
Class MicroVKConst
    Friend Const ApiVersion As String = "5.70"

#If IsTrial = False Then
    Friend Const LpVersion As Integer = 2
    Friend Const ServiceAccessToken As String = "<SERVICE_ACCESS_TOKEN>"
#Else
    Friend Const LpVersion As Integer = 1
    Friend Const ServiceAccessToken As String = "<TRIAL_SERVICE_ACCESS_TOKEN>"
#End If
    ''' <summary>
    ''' The leading bar lets this be appended straight after a description text to form a
    ''' file-dialog filter entry.
    ''' </summary>
    Public Const ImgFilters As String = "|*.jpeg;*.jpg;*.jpeg;*.jpe;*.png;*.gif;*.bmp"
    Public Const UseApplicationInstanceMonitor As Boolean = True
    Public Shared BassFxEnable As Boolean = False
    Public Shared IsCacheApi As Boolean = False
    Private Shared _deviceCount As Integer = -1
    Public Const MyUserId As Integer = 64974451
    Public Shared IsCacheLongPool As Boolean = False
    Public Shared ReadOnly Property RecordGetDeviceCount As Integer
        Get
            Dim a = 0
            Return a
        End Get
    End Property
End Class
