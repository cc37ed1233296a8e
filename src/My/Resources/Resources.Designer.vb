Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Public Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MicroVK.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Public ReadOnly Property About_Me() As String
            Get
                Return ResourceManager.GetString("About_Me", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AboutProgramm() As String
            Get
                Return ResourceManager.GetString("AboutProgramm", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AccountManager() As String
            Get
                Return ResourceManager.GetString("AccountManager", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Acoustic() As String
            Get
                Return ResourceManager.GetString("Acoustic", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Acrylic() As String
            Get
                Return ResourceManager.GetString("Acrylic", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AcrylicDark() As String
            Get
                Return ResourceManager.GetString("AcrylicDark", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property action_chat_create() As String
            Get
                Return ResourceManager.GetString("action_chat_create", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property activities() As String
            Get
                Return ResourceManager.GetString("activities", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Add() As String
            Get
                Return ResourceManager.GetString("Add", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property add_photo() As String
            Get
                Return ResourceManager.GetString("add_photo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Add_to_my_record() As String
            Get
                Return ResourceManager.GetString("Add_to_my_record", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property addChatUser() As String
            Get
                Return ResourceManager.GetString("addChatUser", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property additional_phone() As String
            Get
                Return ResourceManager.GetString("additional_phone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property addToYourAudio() As String
            Get
                Return ResourceManager.GetString("addToYourAudio", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property album() As String
            Get
                Return ResourceManager.GetString("album", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property alignment() As String
            Get
                Return ResourceManager.GetString("alignment", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property All() As String
            Get
                Return ResourceManager.GetString("All", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property all_files() As String
            Get
                Return ResourceManager.GetString("all_files", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property All_genres() As String
            Get
                Return ResourceManager.GetString("All_genres", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property All_notification() As String
            Get
                Return ResourceManager.GetString("All_notification", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AllDialog() As String
            Get
                Return ResourceManager.GetString("AllDialog", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Alternative() As String
            Get
                Return ResourceManager.GetString("Alternative", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AnonymousVoting() As String
            Get
                Return ResourceManager.GetString("AnonymousVoting", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError_messageSend() As String
            Get
                Return ResourceManager.GetString("ApiError_messageSend", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError1() As String
            Get
                Return ResourceManager.GetString("ApiError1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError10() As String
            Get
                Return ResourceManager.GetString("ApiError10", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError100() As String
            Get
                Return ResourceManager.GetString("ApiError100", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError101() As String
            Get
                Return ResourceManager.GetString("ApiError101", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError105() As String
            Get
                Return ResourceManager.GetString("ApiError105", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError11() As String
            Get
                Return ResourceManager.GetString("ApiError11", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError113() As String
            Get
                Return ResourceManager.GetString("ApiError113", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError14() As String
            Get
                Return ResourceManager.GetString("ApiError14", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError15() As String
            Get
                Return ResourceManager.GetString("ApiError15", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError150() As String
            Get
                Return ResourceManager.GetString("ApiError150", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError16() As String
            Get
                Return ResourceManager.GetString("ApiError16", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError17() As String
            Get
                Return ResourceManager.GetString("ApiError17", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError173() As String
            Get
                Return ResourceManager.GetString("ApiError173", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError2() As String
            Get
                Return ResourceManager.GetString("ApiError2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError20() As String
            Get
                Return ResourceManager.GetString("ApiError20", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError200() As String
            Get
                Return ResourceManager.GetString("ApiError200", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError201() As String
            Get
                Return ResourceManager.GetString("ApiError201", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError203() As String
            Get
                Return ResourceManager.GetString("ApiError203", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError21() As String
            Get
                Return ResourceManager.GetString("ApiError21", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError212() As String
            Get
                Return ResourceManager.GetString("ApiError212", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError213() As String
            Get
                Return ResourceManager.GetString("ApiError213", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError223() As String
            Get
                Return ResourceManager.GetString("ApiError223", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError23() As String
            Get
                Return ResourceManager.GetString("ApiError23", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError3() As String
            Get
                Return ResourceManager.GetString("ApiError3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError300() As String
            Get
                Return ResourceManager.GetString("ApiError300", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError4() As String
            Get
                Return ResourceManager.GetString("ApiError4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError500() As String
            Get
                Return ResourceManager.GetString("ApiError500", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError6() As String
            Get
                Return ResourceManager.GetString("ApiError6", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError600() As String
            Get
                Return ResourceManager.GetString("ApiError600", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError603() As String
            Get
                Return ResourceManager.GetString("ApiError603", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError7() As String
            Get
                Return ResourceManager.GetString("ApiError7", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError7_1() As String
            Get
                Return ResourceManager.GetString("ApiError7_1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError8() As String
            Get
                Return ResourceManager.GetString("ApiError8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ApiError9() As String
            Get
                Return ResourceManager.GetString("ApiError9", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property app() As String
            Get
                Return ResourceManager.GetString("app", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property appearance() As String
            Get
                Return ResourceManager.GetString("appearance", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Apply() As String
            Get
                Return ResourceManager.GetString("Apply", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AttachmentsLabel() As String
            Get
                Return ResourceManager.GetString("AttachmentsLabel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AttachmentError1() As String
            Get
                Return ResourceManager.GetString("AttachmentError1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AttachmentError2() As String
            Get
                Return ResourceManager.GetString("AttachmentError2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property attachments() As String
            Get
                Return ResourceManager.GetString("attachments", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property audio() As String
            Get
                Return ResourceManager.GetString("audio", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property audio_msg() As String
            Get
                Return ResourceManager.GetString("audio_msg", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Audio_Records() As String
            Get
                Return ResourceManager.GetString("Audio_Records", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property audioTokenTips() As String
            Get
                Return ResourceManager.GetString("audioTokenTips", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property audioTokenTips1() As String
            Get
                Return ResourceManager.GetString("audioTokenTips1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property audioTokenTitle() As String
            Get
                Return ResourceManager.GetString("audioTokenTitle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AuthLogin() As String
            Get
                Return ResourceManager.GetString("AuthLogin", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Authorization() As String
            Get
                Return ResourceManager.GetString("Authorization", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property autoSelect() As String
            Get
                Return ResourceManager.GetString("autoSelect", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AutoTranslate() As String
            Get
                Return ResourceManager.GetString("AutoTranslate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property AutoUpdate() As String
            Get
                Return ResourceManager.GetString("AutoUpdate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property background_image() As String
            Get
                Return ResourceManager.GetString("background_image", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property BadUrl() As String
            Get
                Return ResourceManager.GetString("BadUrl", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Basic_Information() As String
            Get
                Return ResourceManager.GetString("Basic_Information", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Delay() As String
            Get
                Return ResourceManager.GetString("bass_Delay", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_distortion() As String
            Get
                Return ResourceManager.GetString("bass_distortion", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Distortion_drive() As String
            Get
                Return ResourceManager.GetString("bass_Distortion_drive", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_DoubleKick() As String
            Get
                Return ResourceManager.GetString("bass_DoubleKick", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Dry() As String
            Get
                Return ResourceManager.GetString("bass_Dry", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_echo() As String
            Get
                Return ResourceManager.GetString("bass_echo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Feedback() As String
            Get
                Return ResourceManager.GetString("bass_Feedback", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Hard() As String
            Get
                Return ResourceManager.GetString("bass_Hard", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_LongEcho() As String
            Get
                Return ResourceManager.GetString("bass_LongEcho", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Medium() As String
            Get
                Return ResourceManager.GetString("bass_Medium", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_SmallEcho() As String
            Get
                Return ResourceManager.GetString("bass_SmallEcho", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_veryHard() As String
            Get
                Return ResourceManager.GetString("bass_veryHard", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Volume() As String
            Get
                Return ResourceManager.GetString("bass_Volume", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bass_Wet() As String
            Get
                Return ResourceManager.GetString("bass_Wet", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Beliefs() As String
            Get
                Return ResourceManager.GetString("Beliefs", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bell_off() As String
            Get
                Return ResourceManager.GetString("bell_off", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bell_sleep_hour() As String
            Get
                Return ResourceManager.GetString("bell_sleep_hour", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bell_sleep_minute() As String
            Get
                Return ResourceManager.GetString("bell_sleep_minute", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property best_friends() As String
            Get
                Return ResourceManager.GetString("best_friends", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property big() As String
            Get
                Return ResourceManager.GetString("big", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property birthday() As String
            Get
                Return ResourceManager.GetString("birthday", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property BlockUrl() As String
            Get
                Return ResourceManager.GetString("BlockUrl", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property bottom_edge() As String
            Get
                Return ResourceManager.GetString("bottom_edge", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property BrowserLoginButton() As String
            Get
                Return ResourceManager.GetString("BrowserLoginButton", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property BrowserLoginError1() As String
            Get
                Return ResourceManager.GetString("BrowserLoginError1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property BrowserLoginError2() As String
            Get
                Return ResourceManager.GetString("BrowserLoginError2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property BrowserLoginTips() As String
            Get
                Return ResourceManager.GetString("BrowserLoginTips", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property BrowserLoginTips2() As String
            Get
                Return ResourceManager.GetString("BrowserLoginTips2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property button() As String
            Get
                Return ResourceManager.GetString("button", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property by_marked() As String
            Get
                Return ResourceManager.GetString("by_marked", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property cancel() As String
            Get
                Return ResourceManager.GetString("cancel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property change_user() As String
            Get
                Return ResourceManager.GetString("change_user", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Changed() As String
            Get
                Return ResourceManager.GetString("Changed", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Chanson() As String
            Get
                Return ResourceManager.GetString("Chanson", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_invite_user() As String
            Get
                Return ResourceManager.GetString("chat_invite_user", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_invite_user_by_link() As String
            Get
                Return ResourceManager.GetString("chat_invite_user_by_link", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_kick_user() As String
            Get
                Return ResourceManager.GetString("chat_kick_user", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_photo_remove() As String
            Get
                Return ResourceManager.GetString("chat_photo_remove", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_photo_update() As String
            Get
                Return ResourceManager.GetString("chat_photo_update", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_pin_message() As String
            Get
                Return ResourceManager.GetString("chat_pin_message", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_title_update() As String
            Get
                Return ResourceManager.GetString("chat_title_update", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_unpin_message() As String
            Get
                Return ResourceManager.GetString("chat_unpin_message", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property chat_users() As String
            Get
                Return ResourceManager.GetString("chat_users", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property CheckUpdates() As String
            Get
                Return ResourceManager.GetString("CheckUpdates", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Choose_audience() As String
            Get
                Return ResourceManager.GetString("Choose_audience", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property city() As String
            Get
                Return ResourceManager.GetString("city", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Classical() As String
            Get
                Return ResourceManager.GetString("Classical", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Close() As String
            Get
                Return ResourceManager.GetString("Close", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property close_all() As String
            Get
                Return ResourceManager.GetString("close_all", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property closeOthersTab() As String
            Get
                Return ResourceManager.GetString("closeOthersTab", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Color() As String
            Get
                Return ResourceManager.GetString("Color", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property comments() As String
            Get
                Return ResourceManager.GetString("comments", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property common() As String
            Get
                Return ResourceManager.GetString("common", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property confirmation() As String
            Get
                Return ResourceManager.GetString("confirmation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property confirmation_reset() As String
            Get
                Return ResourceManager.GetString("confirmation_reset", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Connection_settings() As String
            Get
                Return ResourceManager.GetString("Connection_settings", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property contact_information() As String
            Get
                Return ResourceManager.GetString("contact_information", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Copy() As String
            Get
                Return ResourceManager.GetString("Copy", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Copyright() As String
            Get
                Return ResourceManager.GetString("Copyright", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property correspondents() As String
            Get
                Return ResourceManager.GetString("correspondents", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property current_playlist() As String
            Get
                Return ResourceManager.GetString("current_playlist", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Dance_and_House() As String
            Get
                Return ResourceManager.GetString("Dance_and_House", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property date1() As String
            Get
                Return ResourceManager.GetString("date1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property delAudioStatus() As String
            Get
                Return ResourceManager.GetString("delAudioStatus", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Delay() As String
            Get
                Return ResourceManager.GetString("Delay", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property delaySending() As String
            Get
                Return ResourceManager.GetString("delaySending", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property delete() As String
            Get
                Return ResourceManager.GetString("delete", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property delivered() As String
            Get
                Return ResourceManager.GetString("delivered", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property detailed_information() As String
            Get
                Return ResourceManager.GetString("detailed_information", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dialogDelete() As String
            Get
                Return ResourceManager.GetString("dialogDelete", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dialogDeleteCount() As String
            Get
                Return ResourceManager.GetString("dialogDeleteCount", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DialogDeleteOffset() As String
            Get
                Return ResourceManager.GetString("DialogDeleteOffset", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Dialogs() As String
            Get
                Return ResourceManager.GetString("Dialogs", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DialogStyle() As String
            Get
                Return ResourceManager.GetString("DialogStyle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DialogTip() As String
            Get
                Return ResourceManager.GetString("DialogTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DialogTips() As String
            Get
                Return ResourceManager.GetString("DialogTips", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dialogues() As String
            Get
                Return ResourceManager.GetString("dialogues", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Display() As String
            Get
                Return ResourceManager.GetString("Display", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property doc() As String
            Get
                Return ResourceManager.GetString("doc", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property docs() As String
            Get
                Return ResourceManager.GetString("docs", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property donate() As String
            Get
                Return ResourceManager.GetString("donate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Donate1() As String
            Get
                Return ResourceManager.GetString("Donate1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Download() As String
            Get
                Return ResourceManager.GetString("Download", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DownloadingApplicationFiles() As String
            Get
                Return ResourceManager.GetString("DownloadingApplicationFiles", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DownloadingApplicationInformation() As String
            Get
                Return ResourceManager.GetString("DownloadingApplicationInformation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DownloadingDeploymentInformation() As String
            Get
                Return ResourceManager.GetString("DownloadingDeploymentInformation", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property DownloadLinks() As String
            Get
                Return ResourceManager.GetString("DownloadLinks", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dragAndDropTip() As String
            Get
                Return ResourceManager.GetString("dragAndDropTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Drinking_habits() As String
            Get
                Return ResourceManager.GetString("Drinking_habits", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Drum_and_Bass() As String
            Get
                Return ResourceManager.GetString("Drum_and_Bass", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsAvatar() As String
            Get
                Return ResourceManager.GetString("dsAvatar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsAvatarOut() As String
            Get
                Return ResourceManager.GetString("dsAvatarOut", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsColor() As String
            Get
                Return ResourceManager.GetString("dsColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsColorOut() As String
            Get
                Return ResourceManager.GetString("dsColorOut", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsFont() As String
            Get
                Return ResourceManager.GetString("dsFont", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsFontOut() As String
            Get
                Return ResourceManager.GetString("dsFontOut", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsNotOut() As String
            Get
                Return ResourceManager.GetString("dsNotOut", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property dsOut() As String
            Get
                Return ResourceManager.GetString("dsOut", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Dubstep() As String
            Get
                Return ResourceManager.GetString("Dubstep", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Easy_Listening() As String
            Get
                Return ResourceManager.GetString("Easy_Listening", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Edit() As String
            Get
                Return ResourceManager.GetString("Edit", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property EditFlag() As String
            Get
                Return ResourceManager.GetString("EditFlag", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property education() As String
            Get
                Return ResourceManager.GetString("education", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Electropop_and_Disco() As String
            Get
                Return ResourceManager.GetString("Electropop_and_Disco", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Enter_through_browser() As String
            Get
                Return ResourceManager.GetString("Enter_through_browser", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property EnterChatTitle() As String
            Get
                Return ResourceManager.GetString("EnterChatTitle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Entries() As String
            Get
                Return ResourceManager.GetString("Entries", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Equalizer() As String
            Get
                Return ResourceManager.GetString("Equalizer", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Equalizer_on() As String
            Get
                Return ResourceManager.GetString("Equalizer_on", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property error_send() As String
            Get
                Return ResourceManager.GetString("error_send", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorFFB() As String
            Get
                Return ResourceManager.GetString("ErrorFFB", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ErrorUploadFile() As String
            Get
                Return ResourceManager.GetString("ErrorUploadFile", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Ethnic() As String
            Get
                Return ResourceManager.GetString("Ethnic", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property events() As String
            Get
                Return ResourceManager.GetString("events", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Exit1() As String
            Get
                Return ResourceManager.GetString("Exit1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property faculty() As String
            Get
                Return ResourceManager.GetString("faculty", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property favorite_Books() As String
            Get
                Return ResourceManager.GetString("favorite_Books", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property favorite_films() As String
            Get
                Return ResourceManager.GetString("favorite_films", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property favorite_games() As String
            Get
                Return ResourceManager.GetString("favorite_games", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property favorite_music() As String
            Get
                Return ResourceManager.GetString("favorite_music", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property favorite_Quotes() As String
            Get
                Return ResourceManager.GetString("favorite_Quotes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Favorites() As String
            Get
                Return ResourceManager.GetString("Favorites", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Favourite_teleshows() As String
            Get
                Return ResourceManager.GetString("Favourite_teleshows", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Feedback() As String
            Get
                Return ResourceManager.GetString("Feedback", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property File() As String
            Get
                Return ResourceManager.GetString("File", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property FloatDialog() As String
            Get
                Return ResourceManager.GetString("FloatDialog", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Followers() As String
            Get
                Return ResourceManager.GetString("Followers", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Font() As String
            Get
                Return ResourceManager.GetString("Font", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property FontNormal() As String
            Get
                Return ResourceManager.GetString("FontNormal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property FontSmall() As String
            Get
                Return ResourceManager.GetString("FontSmall", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property force_restart() As String
            Get
                Return ResourceManager.GetString("force_restart", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Forward_message() As String
            Get
                Return ResourceManager.GetString("Forward_message", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property forwarded_messages() As String
            Get
                Return ResourceManager.GetString("forwarded_messages", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Fotometki() As String
            Get
                Return ResourceManager.GetString("Fotometki", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property friend_offline() As String
            Get
                Return ResourceManager.GetString("friend_offline", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property friend_online() As String
            Get
                Return ResourceManager.GetString("friend_online", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property friend_typing() As String
            Get
                Return ResourceManager.GetString("friend_typing", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property friend_typing_chat() As String
            Get
                Return ResourceManager.GetString("friend_typing_chat", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Friends() As String
            Get
                Return ResourceManager.GetString("Friends", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Friends_and_subscribers() As String
            Get
                Return ResourceManager.GetString("Friends_and_subscribers", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Friends_online() As String
            Get
                Return ResourceManager.GetString("Friends_online", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property FriendsList() As String
            Get
                Return ResourceManager.GetString("FriendsList", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Game() As String
            Get
                Return ResourceManager.GetString("Game", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Game3() As String
            Get
                Return ResourceManager.GetString("Game3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property GameLabel() As String
            Get
                Return ResourceManager.GetString("GameLabel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property gameTip() As String
            Get
                Return ResourceManager.GetString("gameTip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property gift() As String
            Get
                Return ResourceManager.GetString("gift", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property GlobalSearch() As String
            Get
                Return ResourceManager.GetString("GlobalSearch", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property GoToDialog() As String
            Get
                Return ResourceManager.GetString("GoToDialog", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property GoToEndHistory() As String
            Get
                Return ResourceManager.GetString("GoToEndHistory", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property graffiti() As String
            Get
                Return ResourceManager.GetString("graffiti", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Gray_list() As String
            Get
                Return ResourceManager.GetString("Gray_list", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Gray_list_tip() As String
            Get
                Return ResourceManager.GetString("Gray_list_tip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property groups() As String
            Get
                Return ResourceManager.GetString("groups", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property GroupVK() As String
            Get
                Return ResourceManager.GetString("GroupVK", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property HelpMicroVK() As String
            Get
                Return ResourceManager.GetString("HelpMicroVK", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property HelpMicroVKShare() As String
            Get
                Return ResourceManager.GetString("HelpMicroVKShare", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property hideTabs() As String
            Get
                Return ResourceManager.GetString("hideTabs", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property HIGH_SCHOOL() As String
            Get
                Return ResourceManager.GetString("HIGH_SCHOOL", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property history() As String
            Get
                Return ResourceManager.GetString("history", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property History_changes() As String
            Get
                Return ResourceManager.GetString("History_changes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Hometown() As String
            Get
                Return ResourceManager.GetString("Hometown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Horizontal() As String
            Get
                Return ResourceManager.GetString("Horizontal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property I() As String
            Get
                Return ResourceManager.GetString("I", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Important() As String
            Get
                Return ResourceManager.GetString("Important", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Important_in_life() As String
            Get
                Return ResourceManager.GetString("Important_in_life", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Important_in_others() As String
            Get
                Return ResourceManager.GetString("Important_in_others", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property in_all() As String
            Get
                Return ResourceManager.GetString("in_all", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property in1() As String
            Get
                Return ResourceManager.GetString("in1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property InDeveloping() As String
            Get
                Return ResourceManager.GetString("InDeveloping", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Indie_Pop() As String
            Get
                Return ResourceManager.GetString("Indie_Pop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Info() As String
            Get
                Return ResourceManager.GetString("Info", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Install() As String
            Get
                Return ResourceManager.GetString("Install", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property installed_version() As String
            Get
                Return ResourceManager.GetString("installed_version", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Instrumental() As String
            Get
                Return ResourceManager.GetString("Instrumental", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property interests() As String
            Get
                Return ResourceManager.GetString("interests", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property is_typing() As String
            Get
                Return ResourceManager.GetString("is_typing", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Jazz_and_Blues() As String
            Get
                Return ResourceManager.GetString("Jazz_and_Blues", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Join() As String
            Get
                Return ResourceManager.GetString("Join", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LastActivity() As String
            Get
                Return ResourceManager.GetString("LastActivity", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LastActyvity1() As String
            Get
                Return ResourceManager.GetString("LastActyvity1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LastNetworkError() As String
            Get
                Return ResourceManager.GetString("LastNetworkError", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property latest_version() As String
            Get
                Return ResourceManager.GetString("latest_version", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property left_edge() As String
            Get
                Return ResourceManager.GetString("left_edge", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property library() As String
            Get
                Return ResourceManager.GetString("library", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property library_1() As String
            Get
                Return ResourceManager.GetString("library_1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property License1() As String
            Get
                Return ResourceManager.GetString("License1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property License2() As String
            Get
                Return ResourceManager.GetString("License2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Like1() As String
            Get
                Return ResourceManager.GetString("Like1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Likes() As String
            Get
                Return ResourceManager.GetString("Likes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property link() As String
            Get
                Return ResourceManager.GetString("link", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Lists() As String
            Get
                Return ResourceManager.GetString("Lists", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property LoadMore() As String
            Get
                Return ResourceManager.GetString("LoadMore", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Location() As String
            Get
                Return ResourceManager.GetString("Location", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Login() As String
            Get
                Return ResourceManager.GetString("Login", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MarkAllAsRead() As String
            Get
                Return ResourceManager.GetString("MarkAllAsRead", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property markAsImportant() As String
            Get
                Return ResourceManager.GetString("markAsImportant", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MarkAsRead() As String
            Get
                Return ResourceManager.GetString("MarkAsRead", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property market() As String
            Get
                Return ResourceManager.GetString("market", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property market_album() As String
            Get
                Return ResourceManager.GetString("market_album", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MediaKey() As String
            Get
                Return ResourceManager.GetString("MediaKey", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Menu() As String
            Get
                Return ResourceManager.GetString("Menu", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property messageError1() As String
            Get
                Return ResourceManager.GetString("messageError1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Messages() As String
            Get
                Return ResourceManager.GetString("Messages", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Metal() As String
            Get
                Return ResourceManager.GetString("Metal", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MicroVKGroupJoin() As String
            Get
                Return ResourceManager.GetString("MicroVKGroupJoin", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MicroVKMembers() As String
            Get
                Return ResourceManager.GetString("MicroVKMembers", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property microvkRecommend() As String
            Get
                Return ResourceManager.GetString("microvkRecommend", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property microvkRecommendScreenshot() As String
            Get
                Return ResourceManager.GetString("microvkRecommendScreenshot", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property microvkRecommendTips() As String
            Get
                Return ResourceManager.GetString("microvkRecommendTips", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Minimize() As String
            Get
                Return ResourceManager.GetString("Minimize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property miscellanea() As String
            Get
                Return ResourceManager.GetString("miscellanea", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property mobile_phone() As String
            Get
                Return ResourceManager.GetString("mobile_phone", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Music() As String
            Get
                Return ResourceManager.GetString("Music", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property MusicPlayer() As String
            Get
                Return ResourceManager.GetString("MusicPlayer", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Mutual_Friends() As String
            Get
                Return ResourceManager.GetString("Mutual_Friends", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property My_record() As String
            Get
                Return ResourceManager.GetString("My_record", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property need_restart() As String
            Get
                Return ResourceManager.GetString("need_restart", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property New_friends() As String
            Get
                Return ResourceManager.GetString("New_friends", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property new_version() As String
            Get
                Return ResourceManager.GetString("new_version", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property newImage() As String
            Get
                Return ResourceManager.GetString("newImage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property NewMessage() As String
            Get
                Return ResourceManager.GetString("NewMessage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property News() As String
            Get
                Return ResourceManager.GetString("News", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Next1() As String
            Get
                Return ResourceManager.GetString("Next1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property note() As String
            Get
                Return ResourceManager.GetString("note", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property notes() As String
            Get
                Return ResourceManager.GetString("notes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification() As String
            Get
                Return ResourceManager.GetString("Notification", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property notification_center_tips_1() As String
            Get
                Return ResourceManager.GetString("notification_center_tips_1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification3() As String
            Get
                Return ResourceManager.GetString("Notification3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification30() As String
            Get
                Return ResourceManager.GetString("Notification30", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification31() As String
            Get
                Return ResourceManager.GetString("Notification31", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification4() As String
            Get
                Return ResourceManager.GetString("Notification4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification4_0() As String
            Get
                Return ResourceManager.GetString("Notification4_0", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification61() As String
            Get
                Return ResourceManager.GetString("Notification61", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification62() As String
            Get
                Return ResourceManager.GetString("Notification62", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification8() As String
            Get
                Return ResourceManager.GetString("Notification8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Notification9() As String
            Get
                Return ResourceManager.GetString("Notification9", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property notifycation_aligment() As String
            Get
                Return ResourceManager.GetString("notifycation_aligment", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property notifycation_color_prewiew() As String
            Get
                Return ResourceManager.GetString("notifycation_color_prewiew", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property NotifycationConvert3() As String
            Get
                Return ResourceManager.GetString("NotifycationConvert3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property NotifycationConvert4() As String
            Get
                Return ResourceManager.GetString("NotifycationConvert4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property NotifycationConvert61() As String
            Get
                Return ResourceManager.GetString("NotifycationConvert61", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property NotifycationConvert62() As String
            Get
                Return ResourceManager.GetString("NotifycationConvert62", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property NotifycationConvert8() As String
            Get
                Return ResourceManager.GetString("NotifycationConvert8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property NotifycationConvert9() As String
            Get
                Return ResourceManager.GetString("NotifycationConvert9", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property number_messages() As String
            Get
                Return ResourceManager.GetString("number_messages", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property offset() As String
            Get
                Return ResourceManager.GetString("offset", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Online() As String
            Get
                Return ResourceManager.GetString("Online", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property OnlineWait() As String
            Get
                Return ResourceManager.GetString("OnlineWait", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property only_foreign() As String
            Get
                Return ResourceManager.GetString("only_foreign", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property OnlyFavorite() As String
            Get
                Return ResourceManager.GetString("OnlyFavorite", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property opacity() As String
            Get
                Return ResourceManager.GetString("opacity", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Open() As String
            Get
                Return ResourceManager.GetString("Open", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property OpenFirstDialog() As String
            Get
                Return ResourceManager.GetString("OpenFirstDialog", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property OpenInBrowser() As String
            Get
                Return ResourceManager.GetString("OpenInBrowser", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property OpenVoting() As String
            Get
                Return ResourceManager.GetString("OpenVoting", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Other() As String
            Get
                Return ResourceManager.GetString("Other", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property owner() As String
            Get
                Return ResourceManager.GetString("owner", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property page() As String
            Get
                Return ResourceManager.GetString("page", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Password() As String
            Get
                Return ResourceManager.GetString("Password", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property PermanentOnline() As String
            Get
                Return ResourceManager.GetString("PermanentOnline", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property PermanentOnline_disabled() As String
            Get
                Return ResourceManager.GetString("PermanentOnline_disabled", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property PermanentOnline_enabled() As String
            Get
                Return ResourceManager.GetString("PermanentOnline_enabled", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personal_information() As String
            Get
                Return ResourceManager.GetString("personal_information", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personal1() As String
            Get
                Return ResourceManager.GetString("personal1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personal2() As String
            Get
                Return ResourceManager.GetString("personal2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personal3() As String
            Get
                Return ResourceManager.GetString("personal3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personal4() As String
            Get
                Return ResourceManager.GetString("personal4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personal5() As String
            Get
                Return ResourceManager.GetString("personal5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personal6() As String
            Get
                Return ResourceManager.GetString("personal6", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife1() As String
            Get
                Return ResourceManager.GetString("personallife1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife2() As String
            Get
                Return ResourceManager.GetString("personallife2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife3() As String
            Get
                Return ResourceManager.GetString("personallife3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife4() As String
            Get
                Return ResourceManager.GetString("personallife4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife5() As String
            Get
                Return ResourceManager.GetString("personallife5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife6() As String
            Get
                Return ResourceManager.GetString("personallife6", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife7() As String
            Get
                Return ResourceManager.GetString("personallife7", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personallife8() As String
            Get
                Return ResourceManager.GetString("personallife8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical1() As String
            Get
                Return ResourceManager.GetString("personalPolitical1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical2() As String
            Get
                Return ResourceManager.GetString("personalPolitical2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical3() As String
            Get
                Return ResourceManager.GetString("personalPolitical3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical4() As String
            Get
                Return ResourceManager.GetString("personalPolitical4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical5() As String
            Get
                Return ResourceManager.GetString("personalPolitical5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical6() As String
            Get
                Return ResourceManager.GetString("personalPolitical6", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical7() As String
            Get
                Return ResourceManager.GetString("personalPolitical7", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical8() As String
            Get
                Return ResourceManager.GetString("personalPolitical8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property personalPolitical9() As String
            Get
                Return ResourceManager.GetString("personalPolitical9", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property photo() As String
            Get
                Return ResourceManager.GetString("photo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property photo_albums() As String
            Get
                Return ResourceManager.GetString("photo_albums", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Photo_user() As String
            Get
                Return ResourceManager.GetString("Photo_user", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property photos() As String
            Get
                Return ResourceManager.GetString("photos", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property photos_list() As String
            Get
                Return ResourceManager.GetString("photos_list", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Photos_walls() As String
            Get
                Return ResourceManager.GetString("Photos_walls", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Pin() As String
            Get
                Return ResourceManager.GetString("Pin", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property PlayerNotInTaskBar() As String
            Get
                Return ResourceManager.GetString("PlayerNotInTaskBar", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property political_preferences() As String
            Get
                Return ResourceManager.GetString("political_preferences", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property poll() As String
            Get
                Return ResourceManager.GetString("poll", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Pop() As String
            Get
                Return ResourceManager.GetString("Pop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property posted_photo() As String
            Get
                Return ResourceManager.GetString("posted_photo", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property preview() As String
            Get
                Return ResourceManager.GetString("preview", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Primary() As String
            Get
                Return ResourceManager.GetString("Primary", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Profile() As String
            Get
                Return ResourceManager.GetString("Profile", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property programm() As String
            Get
                Return ResourceManager.GetString("programm", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property properties() As String
            Get
                Return ResourceManager.GetString("properties", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property proverb() As String
            Get
                Return ResourceManager.GetString("proverb", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ProxyHost() As String
            Get
                Return ResourceManager.GetString("ProxyHost", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ProxyPort() As String
            Get
                Return ResourceManager.GetString("ProxyPort", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property publics() As String
            Get
                Return ResourceManager.GetString("publics", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property radio() As String
            Get
                Return ResourceManager.GetString("radio", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property radio_be() As String
            Get
                Return ResourceManager.GetString("radio_be", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property radio_history() As String
            Get
                Return ResourceManager.GetString("radio_history", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property radio_ru() As String
            Get
                Return ResourceManager.GetString("radio_ru", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property radio_ua() As String
            Get
                Return ResourceManager.GetString("radio_ua", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Rap_and_hiphop() As String
            Get
                Return ResourceManager.GetString("Rap_and_hiphop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property read_your_message() As String
            Get
                Return ResourceManager.GetString("read_your_message", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property read_your_message1() As String
            Get
                Return ResourceManager.GetString("read_your_message1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property read_your_message2() As String
            Get
                Return ResourceManager.GetString("read_your_message2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property recommendations() As String
            Get
                Return ResourceManager.GetString("recommendations", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property refresh() As String
            Get
                Return ResourceManager.GetString("refresh", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Reggae() As String
            Get
                Return ResourceManager.GetString("Reggae", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Remember() As String
            Get
                Return ResourceManager.GetString("Remember", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Remove_attachments() As String
            Get
                Return ResourceManager.GetString("Remove_attachments", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RemoveErrors() As String
            Get
                Return ResourceManager.GetString("RemoveErrors", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Repeat() As String
            Get
                Return ResourceManager.GetString("Repeat", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property reply() As String
            Get
                Return ResourceManager.GetString("reply", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ReSend() As String
            Get
                Return ResourceManager.GetString("ReSend", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property reset() As String
            Get
                Return ResourceManager.GetString("reset", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property restart() As String
            Get
                Return ResourceManager.GetString("restart", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Review() As String
            Get
                Return ResourceManager.GetString("Review", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property right_edge() As String
            Get
                Return ResourceManager.GetString("right_edge", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Rock() As String
            Get
                Return ResourceManager.GetString("Rock", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RoundAvatars() As String
            Get
                Return ResourceManager.GetString("RoundAvatars", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property run_minimized() As String
            Get
                Return ResourceManager.GetString("run_minimized", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property RunAsStartup() As String
            Get
                Return ResourceManager.GetString("RunAsStartup", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property save() As String
            Get
                Return ResourceManager.GetString("save", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SaveAll() As String
            Get
                Return ResourceManager.GetString("SaveAll", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property search() As String
            Get
                Return ResourceManager.GetString("search", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SearchInDialog() As String
            Get
                Return ResourceManager.GetString("SearchInDialog", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property See_related() As String
            Get
                Return ResourceManager.GetString("See_related", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Select1() As String
            Get
                Return ResourceManager.GetString("Select1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property selected() As String
            Get
                Return ResourceManager.GetString("selected", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Send_a_message() As String
            Get
                Return ResourceManager.GetString("Send_a_message", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Send_a_private_message() As String
            Get
                Return ResourceManager.GetString("Send_a_private_message", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Send_message() As String
            Get
                Return ResourceManager.GetString("Send_message", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SendOption1() As String
            Get
                Return ResourceManager.GetString("SendOption1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SendOption2() As String
            Get
                Return ResourceManager.GetString("SendOption2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SendSuccessfully() As String
            Get
                Return ResourceManager.GetString("SendSuccessfully", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SendSuccessfullyNotify() As String
            Get
                Return ResourceManager.GetString("SendSuccessfullyNotify", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property setaudioStatus() As String
            Get
                Return ResourceManager.GetString("setaudioStatus", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SetDesktopWallpaper() As String
            Get
                Return ResourceManager.GetString("SetDesktopWallpaper", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property settingColor() As String
            Get
                Return ResourceManager.GetString("settingColor", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Settings() As String
            Get
                Return ResourceManager.GetString("Settings", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Share() As String
            Get
                Return ResourceManager.GetString("Share", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ShareInStatus() As String
            Get
                Return ResourceManager.GetString("ShareInStatus", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ShowMore() As String
            Get
                Return ResourceManager.GetString("ShowMore", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property shuffle() As String
            Get
                Return ResourceManager.GetString("shuffle", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property size() As String
            Get
                Return ResourceManager.GetString("size", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Skype() As String
            Get
                Return ResourceManager.GetString("Skype", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SmilePanel() As String
            Get
                Return ResourceManager.GetString("SmilePanel", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Smiles() As String
            Get
                Return ResourceManager.GetString("Smiles", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SmileTips() As String
            Get
                Return ResourceManager.GetString("SmileTips", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Smoker() As String
            Get
                Return ResourceManager.GetString("Smoker", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property smoking1() As String
            Get
                Return ResourceManager.GetString("smoking1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property smoking2() As String
            Get
                Return ResourceManager.GetString("smoking2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property smoking3() As String
            Get
                Return ResourceManager.GetString("smoking3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property smoking4() As String
            Get
                Return ResourceManager.GetString("smoking4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property smoking5() As String
            Get
                Return ResourceManager.GetString("smoking5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Snap() As String
            Get
                Return ResourceManager.GetString("Snap", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property sound() As String
            Get
                Return ResourceManager.GetString("sound", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Speak() As String
            Get
                Return ResourceManager.GetString("Speak", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SpeakChatMessage() As String
            Get
                Return ResourceManager.GetString("SpeakChatMessage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SpeakMessage() As String
            Get
                Return ResourceManager.GetString("SpeakMessage", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Speech() As String
            Get
                Return ResourceManager.GetString("Speech", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SpellCheckError() As String
            Get
                Return ResourceManager.GetString("SpellCheckError", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property start() As String
            Get
                Return ResourceManager.GetString("start", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property StartPageRemember() As String
            Get
                Return ResourceManager.GetString("StartPageRemember", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property sticker() As String
            Get
                Return ResourceManager.GetString("sticker", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Study_mode() As String
            Get
                Return ResourceManager.GetString("Study_mode", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Subscribers_community() As String
            Get
                Return ResourceManager.GetString("Subscribers_community", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Subscriptions() As String
            Get
                Return ResourceManager.GetString("Subscriptions", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property successfully_updated() As String
            Get
                Return ResourceManager.GetString("successfully_updated", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings1() As String
            Get
                Return ResourceManager.GetString("SystemSettings1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings10() As String
            Get
                Return ResourceManager.GetString("SystemSettings10", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings2() As String
            Get
                Return ResourceManager.GetString("SystemSettings2", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings3() As String
            Get
                Return ResourceManager.GetString("SystemSettings3", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings4() As String
            Get
                Return ResourceManager.GetString("SystemSettings4", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings5() As String
            Get
                Return ResourceManager.GetString("SystemSettings5", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings8() As String
            Get
                Return ResourceManager.GetString("SystemSettings8", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property SystemSettings9() As String
            Get
                Return ResourceManager.GetString("SystemSettings9", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TabBottom() As String
            Get
                Return ResourceManager.GetString("TabBottom", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property test() As String
            Get
                Return ResourceManager.GetString("test", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Text() As String
            Get
                Return ResourceManager.GetString("Text", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Thanks() As String
            Get
                Return ResourceManager.GetString("Thanks", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Theme() As String
            Get
                Return ResourceManager.GetString("Theme", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property themeDark() As String
            Get
                Return ResourceManager.GetString("themeDark", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property themeLight() As String
            Get
                Return ResourceManager.GetString("themeLight", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Time() As String
            Get
                Return ResourceManager.GetString("Time", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property title() As String
            Get
                Return ResourceManager.GetString("title", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property today() As String
            Get
                Return ResourceManager.GetString("today", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ToDesktop() As String
            Get
                Return ResourceManager.GetString("ToDesktop", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property top_edge() As String
            Get
                Return ResourceManager.GetString("top_edge", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Topmost() As String
            Get
                Return ResourceManager.GetString("Topmost", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Trance() As String
            Get
                Return ResourceManager.GetString("Trance", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Translate() As String
            Get
                Return ResourceManager.GetString("Translate", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TranslateThanks() As String
            Get
                Return ResourceManager.GetString("TranslateThanks", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property TranslateTopic() As String
            Get
                Return ResourceManager.GetString("TranslateTopic", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property transparency() As String
            Get
                Return ResourceManager.GetString("transparency", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Type() As String
            Get
                Return ResourceManager.GetString("Type", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property unknown() As String
            Get
                Return ResourceManager.GetString("unknown", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property unpin() As String
            Get
                Return ResourceManager.GetString("unpin", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property unread() As String
            Get
                Return ResourceManager.GetString("unread", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property UpdateAvailable() As String
            Get
                Return ResourceManager.GetString("UpdateAvailable", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property updateSize() As String
            Get
                Return ResourceManager.GetString("updateSize", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property user_deleted() As String
            Get
                Return ResourceManager.GetString("user_deleted", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Utils() As String
            Get
                Return ResourceManager.GetString("Utils", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property utils_checkLink() As String
            Get
                Return ResourceManager.GetString("utils_checkLink", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property verified() As String
            Get
                Return ResourceManager.GetString("verified", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Version() As String
            Get
                Return ResourceManager.GetString("Version", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property VersionError() As String
            Get
                Return ResourceManager.GetString("VersionError", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Vertical() As String
            Get
                Return ResourceManager.GetString("Vertical", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Vibro() As String
            Get
                Return ResourceManager.GetString("Vibro", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property video() As String
            Get
                Return ResourceManager.GetString("video", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Video_user() As String
            Get
                Return ResourceManager.GetString("Video_user", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property view_all_images() As String
            Get
                Return ResourceManager.GetString("view_all_images", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property View_attachment() As String
            Get
                Return ResourceManager.GetString("View_attachment", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property ViewError() As String
            Get
                Return ResourceManager.GetString("ViewError", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property voice_notification() As String
            Get
                Return ResourceManager.GetString("voice_notification", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property VoiceOn() As String
            Get
                Return ResourceManager.GetString("VoiceOn", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property VoiceSampleText() As String
            Get
                Return ResourceManager.GetString("VoiceSampleText", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property VoiceSelect() As String
            Get
                Return ResourceManager.GetString("VoiceSelect", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property VoiceSpeed() As String
            Get
                Return ResourceManager.GetString("VoiceSpeed", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property VoiceTest() As String
            Get
                Return ResourceManager.GetString("VoiceTest", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Votes() As String
            Get
                Return ResourceManager.GetString("Votes", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property wall() As String
            Get
                Return ResourceManager.GetString("wall", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property wall_post() As String
            Get
                Return ResourceManager.GetString("wall_post", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property wall_reply() As String
            Get
                Return ResourceManager.GetString("wall_reply", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Website() As String
            Get
                Return ResourceManager.GetString("Website", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property WelcomeBack() As String
            Get
                Return ResourceManager.GetString("WelcomeBack", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property WelcomeBack1() As String
            Get
                Return ResourceManager.GetString("WelcomeBack1", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Whats_new() As String
            Get
                Return ResourceManager.GetString("Whats_new", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property White_list() As String
            Get
                Return ResourceManager.GetString("White_list", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property White_list_tip() As String
            Get
                Return ResourceManager.GetString("White_list_tip", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Without_proxy() As String
            Get
                Return ResourceManager.GetString("Without_proxy", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property world_view() As String
            Get
                Return ResourceManager.GetString("world_view", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property Xinput1_4DllError() As String
            Get
                Return ResourceManager.GetString("Xinput1_4DllError", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property yandex_image() As String
            Get
                Return ResourceManager.GetString("yandex_image", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property yesterday() As String
            Get
                Return ResourceManager.GetString("yesterday", resourceCulture)
            End Get
        End Property

        Public ReadOnly Property your_comment() As String
            Get
                Return ResourceManager.GetString("your_comment", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
