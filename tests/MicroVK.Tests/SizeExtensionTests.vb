Imports System.Windows

Public Class SizeExtensionTests
    <Fact>
    Public Sub LimitKeepsAspectRatioAndDoesNotEnlargeWithoutStretch()
        Dim limited = New Size(800, 600).Limit(400, 400, False)
        Assert.Equal(New Size(400, 300), limited)
        Assert.Equal(New Size(800, 600), New Size(800, 600).Limit(1600, 1600, False))
        Assert.Equal(New Size(1600, 1200), New Size(800, 600).LimitWidth(1600, True))
    End Sub
End Class
