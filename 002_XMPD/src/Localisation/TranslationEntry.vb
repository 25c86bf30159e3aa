' Holds translation data as entries, each with a neutral name, a translated name and a counter
' kept as a string. A file object stores a header and an array of these entries. Six IComparer
' classes sort such arrays, for example with Array.Sort. They sort ascending or descending by
' neutral name, by translated name, or by the counter read as a number. Each descending comparer
' is its ascending twin with the signs of 1 and -1 swapped.
Namespace Localisation

    Public Class sortNativeDESC

        Implements IComparer

        ''' <summary>
        ''' Reverses the natural order by returning 1 when a's name is smaller. For example, "Brick"
        ''' against "Plate" gives 1, so "Plate" sorts first. CType throws if either argument is not
        ''' a TranslationEntry, and a Nothing argument fails when its property is read.
        ''' </summary>
        Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim entryA As TranslationEntry = CType(a, TranslationEntry)
            Dim entryB As TranslationEntry = CType(b, TranslationEntry)

            ' The < and > on strings follow the project's Option Compare setting, so case may or
            ' may not affect the order.
            If entryA.NeutralName < entryB.NeutralName Then
                Return 1
            ElseIf entryA.NeutralName > entryB.NeutralName Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class

    Public Class sortNativeASC

        Implements IComparer

        ''' <summary>
        ''' Returning 0 for equal names leaves ties in no guaranteed order, because Array.Sort is
        ''' not a stable sort.
        ''' </summary>
        Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim entryA As TranslationEntry = CType(a, TranslationEntry)
            Dim entryB As TranslationEntry = CType(b, TranslationEntry)

            If entryA.NeutralName < entryB.NeutralName Then
                Return -1
            ElseIf entryA.NeutralName > entryB.NeutralName Then
                Return 1
            Else
                Return 0
            End If
        End Function
    End Class
    Public Class sortTranslationDESC

        Implements IComparer

        ''' <summary>
        ''' Works like sortNativeDESC but compares TranslationName, so entries sort from the highest
        ''' translated name down.
        ''' </summary>
        Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim entryA As TranslationEntry = CType(a, TranslationEntry)
            Dim entryB As TranslationEntry = CType(b, TranslationEntry)

            If entryA.TranslationName < entryB.TranslationName Then
                Return 1
            ElseIf entryA.TranslationName > entryB.TranslationName Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class

    Public Class sortTranslationASC

        Implements IComparer

        ''' <summary>
        ''' Uses the same casts and the same tie handling as the other comparers, with a plain
        ''' ascending order.
        ''' </summary>
        Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim entryA As TranslationEntry = CType(a, TranslationEntry)
            Dim entryB As TranslationEntry = CType(b, TranslationEntry)

            If entryA.TranslationName < entryB.TranslationName Then
                Return -1
            ElseIf entryA.TranslationName > entryB.TranslationName Then
                Return 1
            Else
                Return 0
            End If
        End Function
    End Class

    Public Class sortNumberDESC

        Implements IComparer

        ''' <summary>
        ''' Val reads only the leading numeric part of the counter, and an empty or non-numeric
        ''' counter counts as 0. For example, "12a" compares as 12 and "" ties with "0".
        ''' </summary>
        Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim entryA As TranslationEntry = CType(a, TranslationEntry)
            Dim entryB As TranslationEntry = CType(b, TranslationEntry)

            ' The counters are compared as numbers, so in descending order "10" comes before "9".
            If Val(entryA.OriginalCounter) < Val(entryB.OriginalCounter) Then
                Return 1
            ElseIf Val(entryA.OriginalCounter) > Val(entryB.OriginalCounter) Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class

    Public Class sortNumberASC

        Implements IComparer

        ''' <summary>
        ''' Mirrors sortNumberDESC, so a higher counter value gives 1.
        ''' </summary>
        Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim entryA As TranslationEntry = CType(a, TranslationEntry)
            Dim entryB As TranslationEntry = CType(b, TranslationEntry)

            ' OriginalCounter is a String; Val compares its numbers, so "9" sorts before "10".
            If Val(entryA.OriginalCounter) < Val(entryB.OriginalCounter) Then
                Return -1
            ElseIf Val(entryA.OriginalCounter) > Val(entryB.OriginalCounter) Then
                Return 1
            Else
                Return 0
            End If
        End Function
    End Class

    Public Class TranslationEntry

#Region " Public Members "

        ''' <summary>
        ''' Every argument is optional and defaults to an empty string. New TranslationEntry()
        ''' therefore holds three empty fields, not Nothing.
        ''' </summary>
        Public Sub New(Optional ByVal Translation As String = "", Optional ByVal name As String = "", Optional ByVal Couter As String = "")

            _Translation = Translation
            _name = name
            _counter = Couter
        End Sub

        Public Property OriginalCounter() As String
            Get
                Return _counter
            End Get

            Set(ByVal value As String)
                _counter = value
            End Set
        End Property

        Public Property NeutralName() As String
            Get
                Return _name
            End Get

            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Property TranslationName() As String
            Get
                Return _Translation
            End Get

            Set(ByVal value As String)
                _Translation = value
            End Set
        End Property

        ' Translated / Translatable data
        Private _name As String
        Private _Translation As String
        Private _counter As String

#End Region

    End Class

    Public Class cls_LDraw_Loc_TranslationFile

        ''' <summary>
        ''' The entry array behind Table. Its getter hands out this same array, so a caller who
        ''' sorts or edits the result changes this object's data.
        ''' </summary>
        Private TrTable() As TranslationEntry
        Private TrHeader As String = ""

        Public Sub New()
            ' The table starts with one blank entry, not zero elements, so a fresh instance
            ' already reports a length of 1.
            ReDim TrTable(0)
            TrTable(0) = New TranslationEntry("", "", "")
        End Sub

        Public Property Header() As String
            Get
                Return TrHeader
            End Get
            Set(ByVal value As String)
                TrHeader = value
            End Set
        End Property

        Public Property Table() As TranslationEntry()
            Get
                Return TrTable
            End Get
            Set(ByVal value As TranslationEntry())
                ' Replaces the whole array by reference. Assigning Nothing here leaves Table
                ' returning Nothing.
                TrTable = value
            End Set
        End Property

    End Class

End Namespace
