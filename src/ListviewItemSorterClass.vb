Imports System.Globalization

''' <summary>
''' Sorts a ListView's rows by the text in one column: as numbers or dates when
''' DetectColumnType found every row's text to be one, else as text by CompareMethod in the
''' culture CultureInfoName. The first InvertSortOrder makes the order ascending.
''' </summary>
Public Class ListviewItemSorterClass
    Implements IComparer

    Public Enum SortColumnType
        Text
        Number
        [Date]
    End Enum

    ''' <summary>
    ''' A culture name, or "iv", the two-letter name of the invariant culture.
    ''' </summary>
    Public CultureInfoName As String = ""
    Public Column As Integer
    Public ColumnType As SortColumnType
    Public CompareMethod As CompareMethod
    ''' <summary>
    ''' When True, texts are compared only as far as the shorter one goes.
    ''' </summary>
    Public CompareFromLeftToDiff As Boolean
    Private Ascending As Boolean = False

    Public Sub InvertSortOrder()
        Ascending = Not Ascending
    End Sub

    Public Function DetectColumnType(ByVal lvwView As ListView, ByVal intColumn As Integer) As SortColumnType
        Dim allNumbers As Boolean = True
        Dim allDates As Boolean = True
        For Each item As ListViewItem In lvwView.Items
            allNumbers = allNumbers And IsNumeric(item.SubItems(intColumn).Text)
            allDates = allDates And IsDate(item.SubItems(intColumn).Text)
        Next
        If allNumbers Then Return SortColumnType.Number
        If allDates Then Return SortColumnType.Date
        Return SortColumnType.Text
    End Function

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim strX As String = ColumnText(x)
        Dim strY As String = ColumnText(y)
        Dim result As Integer
        If strX = "" OrElse strY = "" Then
            ' A row that the list is still filling has no text in the column yet; it goes first.
            result = Len(strX).CompareTo(Len(strY))
        ElseIf ColumnType = SortColumnType.Number Then
            result = CDbl(strX).CompareTo(CDbl(strY))
        ElseIf ColumnType = SortColumnType.Date Then
            result = CDate(strX).CompareTo(CDate(strY))
        Else
            If CompareFromLeftToDiff Then
                strX = Strings.Left(strX, Len(strY))
                strY = Strings.Left(strY, Len(strX))
            End If
            Dim culture As CultureInfo = CultureInfo.InvariantCulture
            If CultureInfoName <> culture.TwoLetterISOLanguageName Then culture = New CultureInfo(CultureInfoName)
            result = String.Compare(strX, strY, CompareMethod = CompareMethod.Text, culture)
        End If
        If Ascending Then Return result
        Return -result
    End Function

    Private Function ColumnText(ByVal item As Object) As String
        Dim row As ListViewItem = CType(item, ListViewItem)
        If Column < row.SubItems.Count Then Return row.SubItems(Column).Text
        Return ""
    End Function

End Class
