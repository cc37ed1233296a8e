Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Extension helpers used across the program (also called as MyExtension.X).
''' </summary>
Public Module MyExtension

    Private ReadOnly Rnd As New Random

    <Extension()>
    Public Function IsNullOrEmpty(s As String) As Boolean
        Return String.IsNullOrEmpty(s)
    End Function

    ''' <summary>The value under key, or Nothing when the dictionary is Nothing or has no such key.</summary>
    <Extension()>
    Public Function GetSafeValue(Of TKey, TValue)(dict As Dictionary(Of TKey, TValue), key As TKey) As TValue
        Dim value As TValue = Nothing
        If dict IsNot Nothing AndAlso key IsNot Nothing Then dict.TryGetValue(key, value)
        Return value
    End Function

    ''' <summary>Value of name in "a=1&amp;b=2", also when the pairs follow '#' or '?'; Nothing when absent.</summary>
    <Extension()>
    Public Function GetParametr(s As String, name As String) As String
        If s Is Nothing Then Return Nothing
        Dim i = s.IndexOfAny({"#"c, "?"c})
        If i >= 0 Then s = s.Substring(i + 1)
        For Each pair In s.Split({"&"c, "?"c, "#"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim eq = pair.IndexOf("="c)
            If eq > 0 AndAlso pair.Substring(0, eq) = name Then Return pair.Substring(eq + 1)
        Next
        Return Nothing
    End Function

    <Extension()>
    Public Function GetIntParametr(s As String, name As String) As Integer
        Return GetParametr(s, name).ToInt
    End Function

    ''' <summary>"" or a text that is no number gives 0.</summary>
    <Extension()>
    Public Function ToInt(s As String) As Integer
        Dim i As Integer
        Integer.TryParse(s, i)
        Return i
    End Function

    <Extension()>
    Public Function ToInt(t As JToken) As Integer
        Return If(t Is Nothing, 0, t.ToString.ToInt)
    End Function

    <Extension()>
    Public Function ToEmptyStringIfZero(i As Integer) As String
        Return If(i = 0, "", i.ToString)
    End Function

    ''' <summary>The member's name as the API spells it; "none" means no value.</summary>
    <Extension()>
    Public Function ToVKEnum(e As [Enum]) As String
        Dim s = e.ToString
        Return If(s = "none", "", s)
    End Function

    ''' <summary>Names joined with commas; Nothing gives "".</summary>
    <Extension()>
    Public Function ToVKEnums(Of T)(e As IEnumerable(Of T)) As String
        If e Is Nothing Then Return ""
        Return String.Join(",", e.Select(Function(x) x.ToString))
    End Function

    <Extension()>
    Public Function ToVKInt(b As Boolean) As Integer
        Return If(b, 1, 0)
    End Function

    Public Function FromVKBool(i As Integer) As Boolean
        Return i = 1
    End Function

    <Extension()>
    Public Function UrlEncode(s As String) As String
        Return Net.WebUtility.UrlEncode(s)
    End Function

    <Extension()>
    Public Function UrlDecode(s As String) As String
        Return Net.WebUtility.UrlDecode(s)
    End Function

    ''' <summary>{{"a","1"},{"b","2"}} gives "a=1&amp;b=2".</summary>
    <Extension()>
    Public Function ToUrlParametr(args As String(,)) As String
        Dim parts As New List(Of String)
        For i = 0 To args.GetLength(0) - 1
            parts.Add(args(i, 0) & "=" & args(i, 1))
        Next
        Return String.Join("&", parts)
    End Function

    <Extension()>
    Public Function ToUrlParametrWithRandom(args As String(,)) As String
        Return AddRandomParametr(args.ToUrlParametr)
    End Function

    ''' <summary>Adds "random=N", so that a frame loads an address it already shows again.</summary>
    Public Function AddRandomParametr(url As String) As String
        If Not (url.EndsWith("#") OrElse url.EndsWith("?") OrElse url.EndsWith("&") OrElse url.Length = 0) Then url &= "&"
        Return url & "random=" & Rnd.Next()
    End Function

    <Extension()>
    Public Function ToObservableCollection(Of T)(items As IEnumerable(Of T)) As ObservableCollection(Of T)
        Return If(items Is Nothing, Nothing, New ObservableCollection(Of T)(items))
    End Function

    <Extension()>
    Public Function Join(items As List(Of Integer), separator As String) As String
        Return If(items Is Nothing, "", String.Join(separator, items))
    End Function

    <Extension()>
    Public Function ToJson(o As Object) As String
        Return JsonConvert.SerializeObject(o)
    End Function

    Public Function CleanFileName(name As String) As String
        Return String.Concat(name.Split(Path.GetInvalidFileNameChars()))
    End Function

    <Extension()>
    Public Function ClampMin(i As Integer, min As Integer) As Integer
        Return Math.Max(i, min)
    End Function

    Private ReadOnly SizeSuffixes As String() = {"bytes", "KB", "MB", "GB", "TB", "PB"}

    ''' <summary>2048 with one decimal place gives "2,0 KB".</summary>
    <Extension()>
    Public Function SizeSuffix(value As Long, Optional decimalPlaces As Integer = 1) As String
        If value < 0 Then Return "-" & SizeSuffix(-value, decimalPlaces)
        Dim i = 0
        Dim d As Decimal = value
        While Math.Round(d, decimalPlaces) >= 1000 AndAlso i < SizeSuffixes.Length - 1
            d /= 1024
            i += 1
        End While
        Return String.Format("{0:N" & decimalPlaces & "} {1}", d, SizeSuffixes(i))
    End Function

    ''' <summary>The member of T with the same name (case ignored).</summary>
    <Extension()>
    Public Function CastToEnum(Of T)(value As [Enum]) As T
        Return CType([Enum].Parse(GetType(T), value.ToString, True), T)
    End Function

End Module
