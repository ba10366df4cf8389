Namespace Global.Fenvolix.Core.Tools
    Public Class StringFormula
        ''' <summary>
        ''' Evaluates a comparison such as "2>=2" in DataTable expression syntax, whose operators are
        ''' =, &lt;&gt;, &lt;, &lt;=, &gt; and &gt;=. Text that does not parse throws.
        ''' </summary>
        Public Shared Function Eval(formula As String) As Boolean
            Using table As New Data.DataTable
                Return CBool(table.Compute(formula, Nothing))
            End Using
        End Function
    End Class
End Namespace
