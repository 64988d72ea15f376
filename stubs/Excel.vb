' Stand-in for Excel's automation object (CreateObject("Excel.Application")), which is not on this
' machine. Only the members that the export calls. SaveAs writes the workbook as text so that a run
' can be read back: each sheet in workbook order, its name on a line, then its rows with the cell
' values separated by tabs.
Imports System.Runtime.InteropServices

Namespace Global.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Workbooks As New Workbooks(Me)
        Public ActiveWorkbook As Workbook
        Public Visible As Boolean
        Public DisplayAlerts As Boolean

        ''' <summary>Ends Excel: an unsaved workbook is dropped.</summary>
        Public Sub Quit()
            ActiveWorkbook = Nothing
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly Owner As Application

        Friend Sub New(owner As Application)
            Me.Owner = owner
        End Sub

        ''' <summary>A new workbook holds one sheet and becomes the active one.</summary>
        Public Function Add() As Workbook
            Owner.ActiveWorkbook = New Workbook()
            Return Owner.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly List As New List(Of Worksheet)
        Friend ActiveSheet As Worksheet
        Private ReadOnly Collection As Sheets

        Friend Sub New()
            Collection = New Sheets(Me)
            Collection.Add()
        End Sub

        ''' <summary>Without an index the collection; with one, the sheet by number (from 1) or name.</summary>
        Public ReadOnly Property Worksheets(Optional Index As Object = Nothing) As Object
            Get
                If Index Is Nothing Then Return Collection
                Return Collection(Index)
            End Get
        End Property

        Public ReadOnly Property Sheets(Optional Index As Object = Nothing) As Object
            Get
                Return Worksheets(Index)
            End Get
        End Property

        Public Sub SaveAs(Filename As String)
            Dim Text As New Text.StringBuilder()
            For Each Sheet In List
                Text.Append(Sheet.Name).Append(vbLf)
                For Row = 1 To Sheet.LastRow()
                    Dim Values As New List(Of String)
                    For Column = 1 To Sheet.LastColumn(Row)
                        Values.Add(Sheet.Text(Row, Column))
                    Next
                    Text.Append(String.Join(vbTab, Values)).Append(vbLf)
                Next
            Next
            IO.File.WriteAllText(Filename, Text.ToString())
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Book As Workbook

        Friend Sub New(book As Workbook)
            Me.Book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Book.List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return Book.List.First(Function(s) s.Name = CStr(Index))
                Return Book.List(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>The new sheet goes before the active one and becomes active.</summary>
        Public Function Add() As Worksheet
            Dim Sheet As New Worksheet(Book) With {.Name = "Tabelle" & (Book.List.Count + 1)}
            Book.List.Insert(If(Book.ActiveSheet Is Nothing, 0, Book.List.IndexOf(Book.ActiveSheet)), Sheet)
            Book.ActiveSheet = Sheet
            Return Sheet
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly Book As Workbook
        Private ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Range)
        Public Name As String
        Public AutoFilterMode As Boolean

        Friend Sub New(book As Workbook)
            Me.Book = book
        End Sub

        Public ReadOnly Property Cells(Row As Integer, Column As Integer) As Range
            Get
                Dim Key = Tuple.Create(Row, Column)
                If Not Values.ContainsKey(Key) Then Values(Key) = New Range()
                Return Values(Key)
            End Get
        End Property

        ''' <summary>A block of cells such as "A1:Z40": its format and filter are not kept in the text.</summary>
        Public Function Range(Address As String) As Range
            Return New Range()
        End Function

        Public Sub Move(Optional Before As Worksheet = Nothing, Optional After As Worksheet = Nothing)
            Book.List.Remove(Me)
            If Before IsNot Nothing Then Book.List.Insert(Book.List.IndexOf(Before), Me)
            If After IsNot Nothing Then Book.List.Insert(Book.List.IndexOf(After) + 1, Me)
        End Sub

        Public Sub Activate()
            Book.ActiveSheet = Me
        End Sub

        Friend Function LastRow() As Integer
            Return If(Values.Count = 0, 0, Values.Keys.Max(Function(k) k.Item1))
        End Function

        Friend Function LastColumn(row As Integer) As Integer
            Return Values.Keys.Where(Function(k) k.Item1 = row).Select(Function(k) k.Item2).DefaultIfEmpty(0).Max()
        End Function

        Friend Function Text(row As Integer, column As Integer) As String
            Dim Cell As Range = Nothing
            If Values.TryGetValue(Tuple.Create(row, column), Cell) Then Return CStr(Cell.Value)
            Return ""
        End Function
    End Class

    ''' <summary>One cell, or a block of cells.</summary>
    Public Class Range
        Public Value As Object
        Public NumberFormat As String
        Public HorizontalAlignment As Object
        Public VerticalAlignment As Object
        Public ReadOnly Interior As New Interior()

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub AutoFilter()
        End Sub

        Public Sub AutoFit()
        End Sub
    End Class

    Public Class Interior
        Public Color As Object
    End Class

End Namespace
