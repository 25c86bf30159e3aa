''' <summary>
''' 1-based list of lines over an array that always has at least one slot. An empty collection is a
''' single Nothing slot.
''' </summary>
Public Class cls_LDraw_Collection

    ''' <summary>
    ''' Feld interner Daten vom Typ cls_LDraw_Line
    ''' </summary>
    Private varArray() As cls_LDraw_Line

    ''' <summary>
    ''' Ein Element hinzufügen
    ''' </summary>
    ''' <param name="objdat">cls_LDraw_Line</param>
    Public Sub Add(objdat As cls_LDraw_Line)
        ' The first Add fills the spare slot 0 instead of growing the array. If the first item
        ' added was Nothing, the next Add overwrites it.
        If (UBound(varArray) = 0 AndAlso IsNothing(varArray(0))) Then
            'wenn nur der vorinitialiserte LeereintragArray[0] = nothing existiert, Array füllen
            varArray(0) = objdat
        Else
            ' ReDim Preserve copies the whole array on every Add, so adding n items costs O(n²).
            ReDim Preserve varArray(UBound(varArray) + 1) 'Array um ein Element erweitern
            varArray(UBound(varArray)) = objdat
        End If
    End Sub

    ''' <summary>
    ''' die gesamte Collection löschen.
    ''' </summary>
    Public Sub Clear()
        ' Returns to the same single empty slot that New creates.
        ReDim varArray(0)
    End Sub

    ''' <summary>
    ''' erzeugt eine exakte Kopie einer Collection
    ''' </summary>
    ''' <returns>cls_LDraw_Collection</returns>
    Public Function Clone() As cls_LDraw_Collection
        Dim objReturn As New cls_LDraw_Collection
        Dim i As Integer

        For i = 1 To Me.Count
            objReturn.Add(Me.Item(i).Clone)
        Next
        Clone = objReturn
    End Function


    ''' <summary>
    ''' löscht einen Eintrag in der Liste
    ''' </summary>
    ''' <param name="index">1 bis n</param>
    Public Sub Remove(index As Integer)

        Dim TempItems() As cls_LDraw_Line
        Dim x, n As Integer

        ' index must be 1 to Count. Otherwise nothing is skipped, the copy overruns TempItems, and
        ' an IndexOutOfRangeException is thrown.
        ReDim TempItems(UBound(varArray) - 1)

        index = index - 1

        'Feldelemente die im Array behalten werden sollen in TempItems kopieren
        n = 0

        For x = 0 To varArray.Length - 1
            If Not (x = index) Then
                TempItems(n) = varArray(x)
                n += 1
            End If
        Next x
        ' varArray enhalten angepassten Inhalt in variabler Länge
        ReDim varArray(UBound(TempItems))
        For x = 0 To UBound(TempItems)
            varArray(x) = TempItems(x)
        Next x
    End Sub

    ''' <summary>
    ''' löscht einen Eintrag anhand der LDraw-Liniennummer
    ''' </summary>
    ''' <param name="LineNumber"></param>
    Public Sub Remove(LineNumber As String)
        Dim TempItems() As cls_LDraw_Line
        Dim x, n As Integer
        ReDim TempItems(UBound(varArray) - 1)

        'Feldelemente die im Array behalten werden sollen in TempItems kopieren
        n = 0

        ' Exactly one item should match. With no match the copy overruns TempItems, and a Nothing
        ' slot throws. A non-numeric LineNumber makes CInt throw.
        For x = 0 To UBound(varArray)
            If Not (varArray(x).LineNumber = CInt(LineNumber)) Then
                TempItems(n) = varArray(x)
                n += 1
            End If
        Next x
        ' varArray enhalten angepassten Inhalt in variabler Länge
        ReDim varArray(UBound(TempItems))
        For x = 0 To UBound(TempItems)
            varArray(x) = TempItems(x)
        Next x
    End Sub

    ''' <summary>
    ''' Gibt die Anzahl der Elemente in varArray zurück (read only)
    ''' </summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Count() As Integer
        Get
            If (UBound(varArray) = 0 AndAlso IsNothing(varArray(0))) Then
                Count = 0
            Else
                Count = UBound(varArray) + 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index ist eine Zahl, die einem Element im Array einer Collection zugeordnet,
    ''' d.h. die Position bzw.den Index des Array-Elements angibt, dem das Element zugewiesen ist.
    ''' 1 bis n
    ''' </summary>
    ''' <value>1 .... n</value>
    ''' <returns>cls_LDraw_Line</returns>
    Public ReadOnly Property Item(index As Integer) As cls_LDraw_Line
        Get
            ' 1-based, so Item(0) throws.
            Item = varArray(index - 1)
        End Get
    End Property

    ''' <summary>
    ''' das komplette Array der internen Daten rückgeben
    ''' </summary>
    ''' <returns>cls_LDraw_Line()</returns>
    Public ReadOnly Property Item() As cls_LDraw_Line()
        Get
            ' Returns the internal array itself, not a copy, so writing to it changes the
            ' collection.
            Item = varArray
        End Get
    End Property

    ''' <summary> Konstruktor: legt die Dimension des Arrays auf 0 fest.</summary>
    Public Sub New()
        ReDim varArray(0)
    End Sub

End Class
