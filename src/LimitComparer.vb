''' <summary>
''' Ranks DataGridView rows by their LimitColumn value and places rows with a blank formatted limit
''' after filled ones. Between two blank-limit rows, a row with memo text comes first, and two rows
''' that both have memo text are ranked by IndexColumn. The constructor's order sign multiplies
''' every result.
''' </summary>
Public Class LimitComparer
    Implements IComparer

    Private sOrder As Integer
    Private cultureComparer As Comparer

    Public Sub New(ByVal order As SortOrder)
        ' Only Descending gives -1, which reverses each result, including where blank rows land.
        sOrder = IIf(order = SortOrder.Descending, -1, 1)
        cultureComparer = New Comparer(System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare

        Dim result As Integer = 0
        Dim left As DataGridViewRow = x
        Dim right As DataGridViewRow = y

        Dim leftString As String = CStr(left.Cells("LimitColumn").FormattedValue)
        Dim rightString As String = CStr(right.Cells("LimitColumn").FormattedValue)

        Dim bothEmpty As Boolean = leftString = "" And rightString = ""
        If bothEmpty Then
            leftString = Convert.ToString(left.Cells("MemoColumn1").Value)
            rightString = Convert.ToString(right.Cells("MemoColumn1").Value)

            If leftString = "" Then
                ' Two rows with no memo text are equal, as a row is to itself.
                result = If(rightString = "", 0, 1)
            ElseIf rightString = "" Then
                result = -1
            Else
                ' Index values are converted to Int16 before comparing, so index 3 ranks before
                ' index 7.
                result = cultureComparer.Compare(Convert.ToInt16(left.Cells("IndexColumn").Value),
                                                                         Convert.ToInt16(right.Cells("IndexColumn").Value))
            End If

        Else
            If leftString = "" Then
                result = 1
            ElseIf rightString = "" Then
                result = -1
            Else
                ' The raw cell values are compared here, not the formatted strings tested above.
                result = cultureComparer.Compare(left.Cells("LimitColumn").Value, right.Cells("LimitColumn").Value)
            End If
        End If

        Return result * sOrder
    End Function

End Class
