' Stand-in for the COM class Scripting.Dictionary of Windows (scrrun.dll), which CreateObject
' cannot make under Mono. Only the members that the program calls, with insertion-ordered keys.
' An array value is kept as a copy, as COM hands a Variant array over by value.
Imports System.Collections.Specialized
Imports System.Runtime.InteropServices

Namespace Global.Scripting

    <ProgId("Scripting.Dictionary")>
    Public Class Dictionary
        Implements IEnumerable

        Private ReadOnly Entries As New OrderedDictionary()

        Public Sub Add(Key As Object, Item As Object)
            Entries.Add(Key, ByValue(Item))
        End Sub

        Public Function Exists(Key As Object) As Boolean
            Return Entries.Contains(Key)
        End Function

        ''' <summary>A key that is not there reads as an empty value; writing one adds it.</summary>
        Default Public Property Item(Key As Object) As Object
            Get
                Return Entries(Key)
            End Get
            Set(value As Object)
                Entries(Key) = ByValue(value)
            End Set
        End Property

        Private Shared Function ByValue(value As Object) As Object
            If TypeOf value Is Array Then Return CType(value, Array).Clone()
            Return value
        End Function

        Public Sub Remove(Key As Object)
            If Not Entries.Contains(Key) Then Throw New KeyNotFoundException("Element not found")
            Entries.Remove(Key)
        End Sub

        Public Sub RemoveAll()
            Entries.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Entries.Count
            End Get
        End Property

        ''' <summary>For Each runs over a copy of the keys, so the loop may change the values.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New ArrayList(Entries.Keys).GetEnumerator()
        End Function
    End Class

End Namespace
