Imports System.IO

''' <summary>
''' The program's ListView: follows the selected item, sorts by a clicked column header, and keeps
''' the user's column widths from one run to the next.
''' </summary>
Public Class VistaList
    Inherits ListView

    ''' <summary>
    ''' Holds the column last sorted on (-1 before any click) and its direction, so that
    ''' OnColumnClick can tell a repeated click from a click on another column.
    ''' </summary>
    Private intSortColumn As Integer = -1
    Private blnSortDesc As Boolean = False
    ''' <summary>
    ''' Set once OnHandleCreated has tried to load the saved widths. Until then OnColumnWidthChanged
    ''' writes nothing, so widths set while the list is being built cannot overwrite the saved file.
    ''' </summary>
    Private blnColumnSizeLoaded As Boolean = False

    Public Property fnAutoSizeColumn As Boolean = False
    Public Property fnAutoSort As Boolean = False
    Public Property fnAutoSortEndUpdate As Boolean = False
    ''' <summary>
    ''' fnCurrentIndex and fnCurrentListItemKey are updated by OnSelectedIndexChanged. They hold the
    ''' last selected item's index and first-column text.
    ''' </summary>
    Public Property fnCurrentIndex As Integer = -1
    Public Property fnCurrentListItemKey As String = ""
    ''' <summary>
    ''' When True, column widths are read from a file on handle creation and written back on every
    ''' width change.
    ''' </summary>
    Public Property fnSetColumnSizeSaveTF As Boolean = False
    Public Property fnUseFilterTF As Boolean = False
    Public Property fnUseFinderTF As Boolean = False
    Public Property fnUseHideTF As Boolean = False

    ''' <summary>
    ''' The selected item's index, -1 when none; setting it selects that item.
    ''' </summary>
    Public Property fnSelectedIndex As Integer
        Get
            If SelectedIndices.Count = 0 Then Return -1
            Return SelectedIndices(0)
        End Get
        Set(ByVal value As Integer)
            ' An index outside the list is ignored, so -1 or a stale index from before a refill
            ' does nothing. Other selected items are not cleared here.
            If value < 0 Or value >= Items.Count Then Exit Property
            Items(value).Selected = True
            Items(value).Focused = True
            Items(value).EnsureVisible()
        End Set
    End Property

    ''' <summary>
    ''' Returns True as soon as any item is selected. Otherwise it shows a message in the UI
    ''' language and returns False, so callers can write "If Not fnValidListSelect(...) Then Exit
    ''' Sub".
    ''' </summary>
    Public Function fnValidListSelect(ByVal vliValid As ValidListItem) As Boolean
        If SelectedItems.Count > 0 Then Return True
        If VARS_CONFIG.VAR_KOREA_TF Then
            mdCommonFunction.fnMessageBox(MessageType.MsgEtcExclamation, "항목을 선택하세요.")
        Else
            mdCommonFunction.fnMessageBox(MessageType.MsgEtcExclamation, "Select an item.")
        End If
        Return False
    End Function

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        ' Clearing the list deselects too; the last selection is kept so that a refill brings it back.
        If SelectedItems.Count > 0 Then
            fnCurrentIndex = SelectedItems(0).Index
            fnCurrentListItemKey = SelectedItems(0).Text
        End If
        MyBase.OnSelectedIndexChanged(e)
    End Sub

    Protected Overrides Sub OnColumnClick(ByVal e As ColumnClickEventArgs)
        If fnAutoSort Then
            ' The direction flips only when the same column is clicked again; a new column always
            ' starts ascending. For example, clicking column 2 three times gives ascending,
            ' descending, ascending, and clicking column 3 next gives ascending.
            blnSortDesc = (e.Column = intSortColumn) And Not blnSortDesc
            intSortColumn = e.Column
            ListViewItemSorter = New VistaListSorter(intSortColumn, blnSortDesc)
        End If
        MyBase.OnColumnClick(e)
    End Sub

    Public Shadows Sub EndUpdate()
        ' Items added between BeginUpdate and EndUpdate are re-sorted with the last chosen column,
        ' but only if a header has been clicked.
        If fnAutoSortEndUpdate And ListViewItemSorter IsNot Nothing Then Sort()
        If fnAutoSizeColumn Then AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
        MyBase.EndUpdate()
    End Sub

    Private Function fnColumnSizeFile() As String
        ' One file per form and list, e.g. FlieListData\frmMain_lvPath.col under the startup
        ' folder. fnGetXml creates that folder; if the folder is missing, the write in
        ' OnColumnWidthChanged fails and is reported.
        Return Application.StartupPath & "\FlieListData\" & FindForm().Name & "_" & Name & ".col"
    End Function

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' Widths are loaded at most once per control, so a recreated handle keeps the widths the
        ' user set in this run.
        If fnSetColumnSizeSaveTF = False Or blnColumnSizeLoaded Then Exit Sub
        Try
            If File.Exists(fnColumnSizeFile) Then
                Dim strWidths() As String = File.ReadAllText(fnColumnSizeFile).Split(",")
                ' Only the shorter of the two counts is applied. Saved "100,80,60" on a two-column
                ' list sets 100 and 80; extra columns keep their designer width. A non-numeric
                ' entry throws in CInt, is reported, and loading still counts as done.
                For i As Integer = 0 To Math.Min(strWidths.Length, Columns.Count) - 1
                    Columns(i).Width = CInt(strWidths(i))
                Next
            End If
        Catch ex As Exception
            mdCommonFunction.fnErrorReport(Name, ex)
        End Try
        blnColumnSizeLoaded = True
    End Sub

    Protected Overrides Sub OnColumnWidthChanged(ByVal e As ColumnWidthChangedEventArgs)
        MyBase.OnColumnWidthChanged(e)
        If fnSetColumnSizeSaveTF = False Or blnColumnSizeLoaded = False Then Exit Sub
        Try
            Dim strWidths As New ArrayList
            For Each ch As ColumnHeader In Columns
                strWidths.Add(ch.Width.ToString)
            Next
            ' Writes every column's width, not just the changed one, as one comma-separated line
            ' in the form that OnHandleCreated splits.
            File.WriteAllText(fnColumnSizeFile, String.Join(",", strWidths.ToArray))
        Catch ex As Exception
            mdCommonFunction.fnErrorReport(Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the items by the text of one column, numbers and dates by value.
    ''' </summary>
    Private Class VistaListSorter
        Implements IComparer
        Private intColumn As Integer
        Private blnDesc As Boolean

        Public Sub New(ByVal intColumn As Integer, ByVal blnDesc As Boolean)
            Me.intColumn = intColumn
            Me.blnDesc = blnDesc
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim strX As String = fnText(x), strY As String = fnText(y)
            Dim intResult As Integer
            ' Both texts must be numeric (or both dates) to be compared by value, so "9" sorts
            ' before "10". A number against plain text falls through to an ordinary string
            ' comparison. IsNumeric and IsDate follow the current culture.
            If IsNumeric(strX) And IsNumeric(strY) Then
                intResult = CDec(strX).CompareTo(CDec(strY))
            ElseIf IsDate(strX) And IsDate(strY) Then
                intResult = CDate(strX).CompareTo(CDate(strY))
            Else
                intResult = String.Compare(strX, strY)
            End If
            ' A descending sort is done by negating the result, so equal items stay equal.
            Return IIf(blnDesc, -intResult, intResult)
        End Function

        Private Function fnText(ByVal objItem As Object) As String
            Dim lvi As ListViewItem = objItem
            ' An item with fewer subitems than the sort column counts as empty text, so such items
            ' sort first when ascending.
            If intColumn < lvi.SubItems.Count Then Return lvi.SubItems(intColumn).Text
            Return ""
        End Function
    End Class
End Class
