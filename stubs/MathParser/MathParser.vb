' Stand-in for Bestcode.MathParser (the commercial expression parser), written from this project's
' callers (001 BookLookupForm): it keeps the variables it is given and parses through NCalc.
Imports NCalc

Public Class MathParser
    Private ReadOnly _vars As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public Property Expression As String = String.Empty

    Public Sub CreateVar(ByVal name As String, ByVal value As Double, ByVal tag As Object)
        _vars(name) = value
    End Sub

    Public Sub DeleteAllVars()
        _vars.Clear()
        _used.Clear()
    End Sub

    ' Parses Expression and records which names it reads; a syntax error is thrown.
    Public Sub Parse()
        Dim parsed As New NCalc.Expression(Expression)
        If parsed.HasErrors() Then
            Throw New ArgumentException(parsed.Error.Message, parsed.Error)
        End If
        _used.Clear()
        For Each name As String In parsed.GetParameterNames()
            _used.Add(name)
        Next
    End Sub

    ' The names of the variables made with CreateVar.
    Public Function GetVariables() As String()
        Return _vars.Keys.ToArray()
    End Function

    ' True when the expression last parsed reads this variable.
    Public Function IsVariableUsed(ByVal name As String) As Boolean
        Return _vars.ContainsKey(name) AndAlso _used.Contains(name)
    End Function
End Class
