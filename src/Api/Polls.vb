' Wraps three poll methods of the remote API as shared async functions with no state of their own.
' Each one builds a table of name and string-value pairs, passes it with the method name and False
' to MicroVkApi.GetResponse, and awaits a typed result.
Imports Microsoft.Runtime.CompilerServices
Imports MicroVK.ApiTypes

Namespace Api
Public Class Polls

    ''' <summary>
    ''' Sends is_board as "1" when True and as an empty string when False, so the default call
    ''' (is_board False) sends an empty is_board value.
    ''' </summary>
    Public Shared Async Function AddVote(owner_id As Integer, poll_id As Integer, answer_id As Integer, Optional is_board As Boolean = False) As Task(Of Integer)
        Return Await MicroVkApi.GetResponse(Of Integer)("polls.addVote", {
                                        {"owner_id", owner_id.ToEmptyStringIfZero},
                                        {"poll_id", poll_id.ToString},
                                        {"answer_id", answer_id.ToString},
                                        {"is_board", If(is_board, "1", "")}
                                       }, False)
    End Function
    ''' <summary>
    ''' Takes the same parameters and builds the same table as AddVote; only the method name
    ''' "polls.deleteVote" differs.
    ''' </summary>
    Public Shared Async Function DeleteVote(owner_id As Integer, poll_id As Integer, answer_id As Integer, Optional is_board As Boolean = False) As Task(Of Integer)
        Return Await MicroVkApi.GetResponse(Of Integer)("polls.deleteVote", {
                                        {"owner_id", owner_id.ToEmptyStringIfZero},
                                        {"poll_id", poll_id.ToString},
                                        {"answer_id", answer_id.ToString},
                                        {"is_board", If(is_board, "1", "")}
                                       }, False)
    End Function
    ''' <summary>
    ''' Sends no answer_id and reads the response as a poll rather than an Integer.
    ''' </summary>
    Public Shared Async Function GetById(owner_id As Integer, poll_id As Integer, Optional is_board As Boolean = False) As Task(Of poll)
        Return Await MicroVkApi.GetResponse(Of poll)("polls.getById", {
                                        {"owner_id", owner_id.ToEmptyStringIfZero},
                                        {"poll_id", poll_id.ToString},
                                        {"is_board", If(is_board, "1", "")}
                                       }, False)
    End Function
End Class
End Namespace
