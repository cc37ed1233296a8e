Partial Public NotInheritable Class PollAttachmentControl
    Inherits UserControl
End Class
