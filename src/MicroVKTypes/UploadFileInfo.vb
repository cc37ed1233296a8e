Imports System.Collections.ObjectModel
Imports FirstFloor.ModernUI.Presentation

Namespace MicroVKTypes
    ''' <summary>
    ''' One file queued for upload. Only the properties with backing fields raise change
    ''' notifications.
    ''' </summary>
    Public Class UploadFileInfo
        Inherits NotifyPropertyChanged
        Private _isDone1 As Boolean
        Private _path1 As String
        Private _photo1 As String
        Private _progressValue1 As Integer
        Private _isLoading1 As Boolean
        Private _isError1 As Boolean
        Private _errorMessage1 As String
        Public Property IsLoading As Boolean
            Get
                Return Me._isLoading1
            End Get
            Set(value As Boolean)
                Me._isLoading1 = value
                OnPropertyChanged("IsLoading")
            End Set
        End Property
        Public Property IsError As Boolean
            Get
                Return Me._isError1
            End Get
            Set(value As Boolean)
                Me._isError1 = value
                OnPropertyChanged("IsError")
            End Set
        End Property
        ''' <summary>
        ''' IsDoc, Name, Ext, Loading and Attachment raise no notifications, so set them before
        ''' binding.
        ''' </summary>
        Public Property IsDoc As Boolean
        Public Property Photo As String
            Get
                Return Me._photo1
            End Get
            Set(value As String)
                Me._photo1 = value
                OnPropertyChanged("Photo")
            End Set
        End Property
        Public Property Name As String
        Public Property Ext As String
        Public Property Loading As Integer
        Public Property Path As String
            Get
                Return Me._path1
            End Get
            Set(value As String)
                Me._path1 = value
                ' The lower-cased extension is looked up as a whole pattern ("*.png;") in the image
                ' pattern list. On a match the file serves as its own preview.
                If "|*.jpeg;*.jpg;*.jpeg;*.jpe;*.png;*.gif;*.bmp;".Contains("*" & IO.Path.GetExtension(value).ToLower & ";") Then Me.Photo = value
                ' "photo.JPG" gives Ext "JPG" and Name "photo". The case is kept.
                Ext = IO.Path.GetExtension(value).Trim("."c)
                Name = IO.Path.GetFileNameWithoutExtension(value)
            End Set
        End Property
        Public Property IsDone As Boolean
            Get
                Return Me._isDone1
            End Get
            Set(value As Boolean)
                Me._isDone1 = value
                OnPropertyChanged("IsDone")
            End Set
        End Property
        Public Property ProgressValue As Integer
            Get
                Return Me._progressValue1
            End Get
            Set(value As Integer)
                Me._progressValue1 = value
                OnPropertyChanged("ProgressValue")
            End Set
        End Property
        Public Property Attachment As String
        Public Property ErrorMessage As String
            Get
                Return Me._errorMessage1
            End Get
            Set(value As String)
                Me._errorMessage1 = value
                OnPropertyChanged("ErrorMessage")
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Observable list so bound views follow items being added or removed.
    ''' </summary>
    Public Class UploadFileInfos : Inherits ObservableCollection(Of UploadFileInfo)

    End Class
End Namespace
