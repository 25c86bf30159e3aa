''' <summary>
''' Splits an LDraw history line into date, username and description, and rebuilds it with the same
''' kind of delimiter around the username. The constructor picks the format: square brackets are
''' tried first, then curly braces, and otherwise the line is split on spaces and the username gets
''' square brackets. The two read-only line properties then reassemble the parts, so changes made
''' through the date, username and description properties appear in the rebuilt text. A second class
''' holds a name, scale direction and warning for a primitive list entry.
''' </summary>
Public Class cls_LDraw_HistoryEntry
    Private varDate As String = ""
    Private varUsername As String = ""
    Private varDescription As String = ""
    Private varStartDelimiter As String = "["
    Private varEndDelimiter As String = "]"
    ReadOnly Property HistoryLineComplete() As String
        Get
            ' Same text as HistoryLineContent with the "0 !HISTORY " prefix in front, giving a
            ' full history line.
            Return "0 !HISTORY " & varDate & " " & varStartDelimiter & varUsername & varEndDelimiter & " " & varDescription
        End Get
    End Property

    ReadOnly Property HistoryLineContent() As String
        Get
            Return varDate & " " & varStartDelimiter & varUsername & varEndDelimiter & " " & varDescription
        End Get
    End Property

    ReadOnly Property HistoryUserDelimiterStart() As String
        Get
            Return varStartDelimiter
        End Get
    End Property

    ReadOnly Property HistoryUserDelimiterEnd() As String
        Get
            Return varEndDelimiter
        End Get
    End Property

    Public Sub New(Optional ByVal HistoryLine As String = "")

        Dim tmp_array() As String
        Dim SplitArg() As String = {" "}
        Dim i As Integer

        ' An empty or default argument leaves all three parts empty and keeps the default
        ' square-bracket delimiters.
        If HistoryLine.Length = 0 Then

            varDate = ""
            varUsername = ""
            varDescription = ""

        ElseIf HistoryLine.Contains("]") Then

            ' The username is the trimmed text between the first "[" and the first "]", the
            ' description is everything after "]", and the date is everything before "[". For
            ' example, "d1 [abc] Fixed part" gives date "d1", username "abc" and description
            ' "Fixed part".
            varUsername = HistoryLine.Substring(HistoryLine.IndexOf("[") + 1, HistoryLine.IndexOf("]") - HistoryLine.IndexOf("[") - 1).Trim
            varDescription = HistoryLine.Substring(HistoryLine.IndexOf("]") + 1).Trim
            varDate = HistoryLine.Substring(0, HistoryLine.IndexOf("[")).Trim

            varStartDelimiter = "["
            varEndDelimiter = "]"

        ElseIf HistoryLine.Contains("}") Then
            ' Same parsing as the bracket case, but braces are stored as the delimiters so that
            ' the rebuilt line keeps the curly-brace form.
            varUsername = HistoryLine.Substring(HistoryLine.IndexOf("{") + 1, HistoryLine.IndexOf("}") - HistoryLine.IndexOf("{") - 1).Trim
            varDescription = HistoryLine.Substring(HistoryLine.IndexOf("}") + 1).Trim
            varDate = HistoryLine.Substring(0, HistoryLine.IndexOf("{")).Trim

            varStartDelimiter = "{"
            varEndDelimiter = "}"

        Else
            varStartDelimiter = "["
            varEndDelimiter = "]"

            ' Without delimiters, the first word is the date, the second is the username, and the
            ' remaining words form the description. Empty entries are dropped, so "d1 abc fixed
            ' pin" gives the description "fixed pin" with runs of spaces collapsed.
            tmp_array = HistoryLine.Split(SplitArg, StringSplitOptions.RemoveEmptyEntries)

            varDate = tmp_array(0)
            varUsername = tmp_array(1)

            'now, create description label
            For i = 2 To tmp_array.GetUpperBound(0)
                If (varDescription.Length = 0) Then
                    varDescription = tmp_array(i)
                Else
                    varDescription = varDescription & " " & tmp_array(i)
                End If
            Next

        End If

    End Sub

    Property HistoryDate() As String
        Get
            Return varDate
        End Get
        Set(ByVal Value As String)
            varDate = Value
        End Set
    End Property

    Property HistoryUsername() As String
        Get
            Return varUsername
        End Get
        Set(ByVal Value As String)
            varUsername = Value
        End Set
    End Property

    Property HistoryDescription() As String
        Get
            Return varDescription
        End Get
        Set(ByVal Value As String)
            varDescription = Value
        End Set
    End Property
End Class

Public Class cls_LDraw_PrimitiveListEntry
    Private varName As String = ""
    Private varScaleDirection As String = ""
    ''' <summary>
    ''' Unlike the other two fields, this one has no initial value, so it stays Nothing until it is
    ''' set.
    ''' </summary>
    Private varWarning As String
    Property Name() As String
        Get
            Return varName
        End Get
        Set(ByVal Value As String)
            varName = Value
        End Set
    End Property

    Property ScaleDirection() As String
        Get
            Return varScaleDirection
        End Get
        Set(ByVal Value As String)
            varScaleDirection = Value
        End Set
    End Property

    Property Warning() As String
        Get
            Return varWarning
        End Get
        Set(ByVal Value As String)
            varWarning = Value
        End Set
    End Property
End Class
