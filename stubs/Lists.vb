' Stand-in for the maker's shared library (LibSpacejockWin), which can't be had: the list view
' sorter and the HTML report, written from the program's calls.
Imports LibSpacejockWin.Globals

Namespace LibSpacejockWin

    ''' <summary>
    ''' Sorts list rows by one column's text; numbers compare as numbers.
    ''' </summary>
    Public Class clsListViewSort
        Implements IComparer

        Public SortColumn As Integer
        Public Order As SortOrder = SortOrder.Ascending

        ''' <summary>
        ''' Sorts by Column; the column already sorted by is sorted the other way round.
        ''' </summary>
        Public Sub DoSort(List As ListView, Column As Integer)
            If Column = SortColumn Then
                Order = If(Order = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
            Else
                SortColumn = Column
                Order = SortOrder.Ascending
            End If
            ' The list keeps its focus by position, so the focused row is focused again after.
            Dim Focused As ListViewItem = List.FocusedItem
            List.ListViewItemSorter = Me
            List.Sort()
            If Focused IsNot Nothing Then List.FocusedItem = Focused
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim TextX As String = CellText(x), TextY As String = CellText(y)
            Dim Result As Integer
            If IsNumeric(TextX) And IsNumeric(TextY) Then
                Result = CDbl(TextX).CompareTo(CDbl(TextY))
            Else
                Result = String.Compare(TextX, TextY, StringComparison.CurrentCultureIgnoreCase)
            End If
            If Order = SortOrder.Descending Then Return -Result
            Return Result
        End Function

        Private Function CellText(Row As Object) As String
            Dim Item As ListViewItem = Row
            If SortColumn < Item.SubItems.Count Then Return Item.SubItems(SortColumn).Text
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' Builds a report as HTML; Show writes it to Report.html beside the log file and opens it.
    ''' </summary>
    Public Class clsReportAsHtml
        Private mvarTitle As String
        Private mvarBorder As Integer = 1
        Private ReadOnly mvarBody As New Text.StringBuilder

        Public Sub New(Title As String)
            mvarTitle = Title
        End Sub

        Public Sub OverrideTitle(Title As String)
            mvarTitle = Title
        End Sub

        Public Sub SetTableBorder(Border As Integer)
            mvarBorder = Border
        End Sub

        Public Sub OpenTable(Attributes As String)
            Add("<table border=" & mvarBorder & " width=600 align=center " & Attributes & ">")
        End Sub

        Public Sub CloseTable()
            Add("</table>")
        End Sub

        Public Sub OpenRow(Attributes As String)
            Add("<tr " & Attributes & ">")
        End Sub

        Public Sub CloseRow()
            Add("</tr>")
        End Sub

        Public Sub OpenCell(Attributes As String)
            Add("<td " & Attributes & ">")
        End Sub

        Public Sub CloseCell()
            Add("</td>")
        End Sub

        Public Sub AddCell(Text As String, Attributes As String)
            Add("<td " & Attributes & ">" & Text & "</td>")
        End Sub

        Public Sub AddTitle()
            Add("<h2 align=center>" & mvarTitle & "</h2>")
        End Sub

        Public Sub AddCentered(Text As String)
            Add("<p align=center>" & Text & "</p>")
        End Sub

        Public Sub AddBR(Count As Integer)
            Add(String.Concat(Enumerable.Repeat("<br>", Count)))
        End Sub

        Private Sub Add(Html As String)
            mvarBody.AppendLine(Html)
        End Sub

        Public Sub Show()
            Dim FileName As String = IO.Path.Combine(IO.Path.GetDirectoryName(cLog.CurrentLogFilename), "Report.html")
            Dim Page As String = "<html><head><meta charset=utf-8><title>" & mvarTitle & "</title></head><body>" & vbCrLf & mvarBody.ToString & "</body></html>"
            If cFile.WriteTextFile(FileName, Page, True) Then cFile.RunFile(FileName)
        End Sub
    End Class
End Namespace
