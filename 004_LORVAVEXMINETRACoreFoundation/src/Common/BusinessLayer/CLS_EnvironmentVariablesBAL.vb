' Resolves an environment variable to its value. The two collapse settings are read as numeric
' project variables stored under the NumberBook keys, through the project-variable business layer.
' Any other variable is handed to the shared lookup on CLS_EnvironmentVariables. An exception
' raised along the way is written to the console and rethrown with the method name prefixed.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer
Imports System.Xml.XPath
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Utils.Base64
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace Common.BusinessLayer

    Public Class CLS_EnvironmentVariablesBAL

        Private Cu As New CLS_EnvironmentVariablesDAL
        Public Const TemplateVersion As String = "1.0.0.0"
        Public Const BookName As String = "EnvironmentVariables"

        Public Property ConnectionString As String

        ''' <summary>
        ''' For the two collapse settings, returns the project variable's NumeroValue, or Nothing
        ''' when that project variable is not found. Callers must handle Nothing as well as a value.
        ''' </summary>
        Public Function GetEnvironmentVariableValue(Variable As CLS_EnvironmentVariables.eVariable) As Object

            Dim BALProject As CLS_ProjectVariableBAL
            Dim item As CLS_ProjectVariableInfo

            Try

                ' Uses Or rather than OrElse, so both comparisons always run; with plain enum
                ' tests the result is the same.
                If Variable = CLS_EnvironmentVariables.eVariable.CollapseDGWorkingAmounts Or _
                        Variable = CLS_EnvironmentVariables.eVariable.CollapseDGWorkingDifference Then

                    BALProject = New CLS_ProjectVariableBAL

                    Select Case Variable
                        Case CLS_EnvironmentVariables.eVariable.CollapseDGWorkingAmounts

                            ' The stored name differs from the enum name: CollapseDGWorkingAmounts
                            ' is looked up as CollapseDGOnWorkingAmounts.
                            item = BALProject.GetProjectVariable("NumberBook", "NumberBook", "CollapseDGOnWorkingAmounts")

                            If Not item Is Nothing Then
                                Return item.NumeroValue
                            Else
                                Return Nothing
                            End If

                        Case CLS_EnvironmentVariables.eVariable.CollapseDGWorkingDifference

                            ' Same pattern: CollapseDGWorkingDifference is looked up as
                            ' CollapseDGOnWorkingDifference.
                            item = BALProject.GetProjectVariable("NumberBook", "NumberBook", "CollapseDGOnWorkingDifference")

                            If Not item Is Nothing Then
                                Return item.NumeroValue
                            Else
                                Return Nothing
                            End If
                        Case Else
                            Return Nothing
                    End Select

                Else

                    Return CLS_EnvironmentVariables.GetEnvironmentVariableValue(Variable)

                End If


            Catch ex As Exception
                ' The new exception keeps only the message text, for example
                ' "GetEnvironmentVariableValue - Error: ...". The original exception type is not
                ' kept, so callers catching a specific type receive a plain Exception.
                Dim msg As String = String.Format("GetEnvironmentVariableValue - Error: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try

        End Function

    End Class
End Namespace
