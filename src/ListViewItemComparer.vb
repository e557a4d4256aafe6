Option Compare Text
#Region "Using directives"
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Collections
Imports System.Windows.Forms
#End Region

''' <summary>
''' This class is an implementation of the 'IComparer' interface.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    Private col As Integer, order As SortOrder, colIsDate As Integer
    Public Sub New()
        col = 0
        ' With the default constructor, column 0 sorts descending as text.
        order = SortOrder.Descending
    End Sub
    Public Sub New(ByVal column As Integer, ByVal order As SortOrder, ByVal columnIsDate As Boolean)
        col = column
        ' CInt(True) is -1, so the flag is tested as nonzero.
        colIsDate = CInt(columnIsDate)
        Me.order = order
    End Sub

    ''' <summary>
    ''' col must exist in both items' SubItems.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim returnVal As Integer = -1
        If dontCompare Then 'if the bit is ON, then the sorting is locked out
            Return 0
        End If
        ' Every cell in a date column must parse as a date in the current culture, or Parse
        ' throws.
        If colIsDate <> 0 Then
            ' Parse the two objects passed as a parameter as a DateTime.
            Dim firstDate As DateTime = _
                DateTime.Parse(CType(x, ListViewItem).SubItems(col).Text)
            Dim secondDate As DateTime = _
                DateTime.Parse(CType(y, ListViewItem).SubItems(col).Text)
            ' Compare the two dates.
            returnVal = DateTime.Compare(firstDate, secondDate)

        Else
            ' Compare the two items as a string.
            returnVal = [String].Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)

        End If

        ' Determine whether the sort order is descending.
        If order = SortOrder.Descending Then
            ' Invert the value returned by the comparison.
            returnVal = returnVal * -1

        End If

        ' Any order other than Descending, including None, sorts ascending.
        Return returnVal

    End Function
End Class
