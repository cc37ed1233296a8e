''' <summary>
''' An empty public class with no fields, methods or behaviour.
''' </summary>
Public Class VKCommands

End Class
