Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Automation.Peers
Imports System.Windows.Automation.Provider
Imports System.Windows.Controls

Module Scroll_Extend

    ''' <summary>
    ''' Extension method, so callers write element.GetScrollViewer(); the element's own automation
    ''' peer (a ListBox's) hands out the peer of the ScrollViewer inside it.
    ''' </summary>
    <Extension()>
    Public Function GetScrollViewer(element As UIElement) As ScrollViewer
        Dim automationPeer As AutomationPeer = UIElementAutomationPeer.CreatePeerForElement(element)
        Dim scrollInterface As IScrollProvider = DirectCast(automationPeer.GetPattern(PatternInterface.Scroll), IScrollProvider)
        ' Returns Nothing when the viewer cannot scroll vertically, even though its owner is a
        ' ScrollViewer.
        Return If(scrollInterface.VerticallyScrollable, TryCast(DirectCast(scrollInterface, ScrollViewerAutomationPeer).Owner, ScrollViewer), Nothing)
    End Function

End Module
