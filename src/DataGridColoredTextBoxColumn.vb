Public Class DataGridColoredTextBoxColumn
    Inherits DataGridTextBoxColumn
    'Purpose:   A DataGrid text column whose cells take a back colour from their row's
    '           "Match" value (set by DBCompMode): one for OK, one for Not Found and one
    '           for the other results.

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        'Purpose:   Paints the cell with the colour of its row's result
        'Takes:     The standard column paint parameters
        'Returns:   no return values

        Select Case CType(source.List(rowNum), DataRowView)("Match").ToString()
            Case "OK"
                backBrush = Brushes.LightGreen
            Case "Not Found"
                backBrush = Brushes.LightCoral
            Case Else
                backBrush = Brushes.Yellow
        End Select

        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)

    End Sub
End Class
