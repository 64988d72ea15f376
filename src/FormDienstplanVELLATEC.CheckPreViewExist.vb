' Keeps a preview grid of the duty plan in step with one assignment being added or removed. It
' finds the grid row for a date and then sets or clears cell text and background colours in the
' person's column, in the fixed-service columns and in the day cells. When an end date is given,
' it walks the rows from the start date to the end date and only recolours them. For a single
' date, special services are handled in place. Other services reassign the person's fixed service
' on the first matching row, and a row is appended when the date is missing and something is being
' added. Column indexes and colours come from the form's lookup dictionaries, which are keyed by
' person and service name.
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Services
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports Google.Apis.Requests

Partial Public Class FormDienstplanVELLATEC
    Inherits Form

    ''' <summary>
    ''' All parameters are untyped, and dates are compared as text against the date column, with
    ''' each cell value joined to "" so that an empty cell compares as an empty string.
    ''' </summary>
    Private Sub CheckPreViewExist(DateSelect, DateSelectEnd, Dienst, SelectedName, Bemerkung, RemoveItem)

        Dim Inhalt As String = ""
        Dim DateExist As Boolean = False
        Dim DateRow As Integer


        ' With On Error Resume Next, any failing step, such as a name or service missing from a
        ' lookup dictionary, is skipped and execution goes on with the next statement. An error
        ' inside an If condition therefore continues into that If's first statement.
        On Error Resume Next


        ' A range never adds rows, so dates in the range that have no grid row are not created.
        If DateSelectEnd <> "" Then 'Abwesenheit

            ' Sorting by the date column first lets the loop treat the range as every row between
            ' the row equal to DateSelect and the row equal to DateSelectEnd, in sort order.
            DGVPreView.Sort(DGVPreView.Columns(PreviewDatum.Index), System.ComponentModel.ListSortDirection.Ascending)
            For i = 0 To DGVPreView.Rows.Count - 1
                If DateSelect = DGVPreView(PreviewDatum.Index, i).Value + "" Then
                    DateExist = True
                End If

                ' DateExist is never reset inside this loop, so once the start row is found, every
                ' later row up to the end row is handled too.
                If DateExist = True Then
                    If RemoveItem = True Then

                        If DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor = Color.FromName(newDictDiensteColor(Dienst)) Then
                            DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor =
                                System.Drawing.Color.Empty

                        End If

                        If newDictPreviewFixeDiensteColumn.Exists(Dienst) Then

                            DGVPreView.Item(newDictPreviewFixeDiensteColumn(Dienst), i).Style.BackColor =
                                System.Drawing.Color.Empty

                        End If


                        ' When removing, weekdays on which the person is listed as not available
                        ' get the "Abwesend" colour back, so clearing an absence keeps that
                        ' standing mark.
                        If newDictNameNotAvailable.Exists(SelectedName) Then

                            Dim arrDatum = newDictNameNotAvailable(SelectedName)


                            Dim Datum = DGVPreView(PreviewDatum.Index, i).Value

                            For x = 0 To UBound(arrDatum)

                                ' Weekday is called with its default Sunday-first numbering, so
                                ' the entries in arrDatum are matched as 1 for Sunday through 7
                                ' for Saturday.
                                If Weekday(Datum) = arrDatum(x) Then

                                    DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor =
                                        System.Drawing.Color.FromName(newDictDiensteColor("Abwesend"))


                                End If

                            Next

                        End If
                    Else
                        SetDGVRowColor(Dienst, DGVPreView, False, newDictNamenPreviewColumn(SelectedName), i)

                    End If

                End If

                ' The end row is tested only after it has been handled, so it is included in the
                ' range. If no row equals the end date, the walk runs to the last row.
                If DateSelectEnd = DGVPreView(PreviewDatum.Index, i).Value + "" Then Exit Sub
            Next

        Else

            DateExist = False
            For i = 0 To DGVPreView.Rows.Count - 1


                If DateSelect = DGVPreView(PreviewDatum.Index, i).Value + "" Then

                    ' Special services end the method at the first row with the date. They are
                    ' kept as text in the person's column, or as colour on the day cells.
                    If newDictSpecialDienste.Exists(Dienst) Then

                        If RemoveItem = True Then

                            ' For AllMPA the service exists only as the colour of the Tag and
                            ' Datum cells, so removing it just clears those colours.
                            If SelectedName = AllMPA Then

                                DGVPreView(PreviewTag.Index, i).Style.BackColor = Color.Empty
                                DGVPreView(PreviewDatum.Index, i).Style.BackColor = Color.Empty

                                Exit Sub

                            Else

                                Inhalt = DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value + ""


                                If Len(Inhalt) > 0 Then


                                    ' RemoveNameFromPreviev is called on Inhalt for every special
                                    ' service name and for "Fortbildung", and Inhalt is then
                                    ' written back to the cell.
                                    For Each element In newDictSpecialDienste

                                        RemoveNameFromPreviev(Inhalt, element)

                                    Next

                                    RemoveNameFromPreviev(Inhalt, "Fortbildung")

                                    DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value = Inhalt

                                End If

                                ' The colour is cleared only when the text is empty and the colour
                                ' still equals this service's colour, so a colour set by another
                                ' service stays.
                                If Len(Inhalt) = 0 Then

                                    If DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor = Color.FromName(newDictDiensteColor(Dienst)) Then

                                        DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor =
                                        System.Drawing.Color.Empty

                                    End If

                                End If

                                Exit Sub
                            End If

                        Else

                            If newDictNamenPreviewColumn.Exists(SelectedName) Then

                                If Len(DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value + "") = 0 Then

                                    DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value = Bemerkung

                                Else
                                    ' Contains is a substring test, so a remark already present
                                    ' anywhere in the cell text, even inside a longer one, is not
                                    ' added again. Otherwise it is appended after a comma, so "A"
                                    ' plus "B" gives "A,B".
                                    If (DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value + "").Contains(Bemerkung) = False Then

                                        DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Value += "," + Bemerkung

                                    End If

                                End If

                                ' A colour the cell already has is kept; only an uncoloured cell
                                ' gets this service's colour.
                                If DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor = Color.Empty Then

                                    DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), i).Style.BackColor =
                                        System.Drawing.Color.FromName(newDictDiensteColor(Dienst))


                                End If

                                Exit Sub


                            Else

                                ' A name with no column of its own is shown by colouring the day
                                ' cells of the row.
                                DGVPreView(PreviewTag.Index, i).Style.BackColor =
                                    System.Drawing.Color.FromName(newDictDiensteColor(Dienst))

                                DGVPreView(PreviewDatum.Index, i).Style.BackColor =
                                    System.Drawing.Color.FromName(newDictDiensteColor(Dienst))

                                Exit Sub

                            End If

                        End If


                    Else
                        ' Ordinary services use only the first row that carries the date; the work
                        ' on that row is done after the loop.
                        DateRow = i
                        DateExist = True
                        Exit For
                    End If

                End If

            Next

            ' Before the new assignment, the person is removed from every fixed-service column of
            ' the row, so they stay in at most one fixed service that day. A column left empty
            ' loses its colour.
            If DateExist = True Then
                'Preview füllen Fixe Dienste
                For Each element In newDictPreviewFixeDiensteColumn

                    Inhalt = DGVPreView.Item(newDictPreviewFixeDiensteColumn(element), DateRow).Value + ""


                    If Len(Inhalt) > 0 Then 'Entfernen vom DGV Content

                        RemoveNameFromPreviev(Inhalt, SelectedName)

                        DGVPreView.Item(newDictPreviewFixeDiensteColumn(element), DateRow).Value = Inhalt

                    End If

                    If Len(Inhalt) = 0 Then

                        If newDictPreviewFixeDiensteColumn.Exists(element) Then

                            DGVPreView.Item(newDictPreviewFixeDiensteColumn(element), DateRow).Style.BackColor = Color.Empty

                        End If

                    End If
                Next

                If newDictNamenPreviewColumn.Exists(SelectedName) Then

                    ' Removal stops here, once the person has been taken out of the fixed
                    ' services. The name cell loses its colour only when it is empty and still
                    ' shows this service's colour.
                    If RemoveItem = True Then

                        If DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Style.BackColor = Color.FromName(newDictDiensteColor(Dienst)) Then

                            If Len(DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Value) = 0 Then

                                DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Style.BackColor =
                                    System.Drawing.Color.Empty

                            End If

                        End If

                        Exit Sub

                    End If

                    ' The remark is appended the same way as for special services: it is set when
                    ' the cell is empty, otherwise added after a comma unless the text already
                    ' contains it.
                    If Len(DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Value + "") = 0 Then

                        DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Value = Bemerkung

                    Else
                        If (DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Value + "").Contains(Bemerkung) = False Then

                            DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Value = DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Value + "," + Bemerkung

                        End If

                    End If

                End If

                ' The person's cell and, below, the fixed-service cell are both coloured for the
                ' service through SetDGVRowColor.
                SetDGVRowColor(Dienst, DGVPreView, False, newDictNamenPreviewColumn(SelectedName), DateRow)

                If newDictPreviewFixeDiensteColumn.Exists(Dienst) Then

                    SetDGVRowColor(Dienst, DGVPreView, False, newDictPreviewFixeDiensteColumn(Dienst), DateRow)

                    Inhalt = DGVPreView.Item(newDictPreviewFixeDiensteColumn(Dienst), DateRow).Value + ""

                    If Len(Inhalt) > 0 Then 'Preview Fixe Dienste füllen

                        ' Several people on the same fixed service are joined with " / ", so "X"
                        ' followed by "Y" gives "X / Y".
                        DGVPreView.Item(newDictPreviewFixeDiensteColumn(Dienst), DateRow).Value = Inhalt + " / " + SelectedName

                    Else

                        DGVPreView.Item(newDictPreviewFixeDiensteColumn(Dienst), DateRow).Value = SelectedName

                    End If

                End If

            End If

            ' A missing date is created only when adding and when a date was given; a removal for
            ' a date with no row does nothing.
            If Not DateExist And RemoveItem = False Then

                If Len(DateSelect) > 0 Then

                    ' The weekday name uses the system's first day for both calls, so the two
                    ' agree, and the name is cut to two letters, for example "Monday" becomes
                    ' "Mo".
                    Dim neuerEintrag = WeekdayName(Weekday(DateSelect, FirstDayOfWeek.System), False, FirstDayOfWeek.System)
                    neuerEintrag = Strings.Left(neuerEintrag, 2)

                    ' The array fills the first two columns in order, weekday then date, and the
                    ' new row is taken to be the last row index.
                    DGVPreView.Rows.Add(New Object() {neuerEintrag, DateSelect})
                    DateRow = DGVPreView.Rows.Count - 1


                    If newDictPreviewFixeDiensteColumn.Exists(Dienst) Then 'Preview Fixe Dienste füllen

                        SetDGVRowColor(Dienst, DGVPreView, False, newDictPreviewFixeDiensteColumn(Dienst), DateRow)

                        DGVPreView.Item(newDictPreviewFixeDiensteColumn(Dienst), DateRow).Value = SelectedName

                        ' On a new row, the remark is written to the person's cell only when the
                        ' service has a fixed-service column.
                        If newDictNamenPreviewColumn.Exists(SelectedName) Then

                            DGVPreView.Item(newDictNamenPreviewColumn(SelectedName), DateRow).Value = Bemerkung

                        End If

                    End If

                    SetDGVRowColor(Dienst, DGVPreView, False, newDictNamenPreviewColumn(SelectedName), DateRow)
                End If
            End If

        End If

    End Sub


End Class
