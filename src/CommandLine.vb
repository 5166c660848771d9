''' <summary>
''' Turns key=value process arguments into a dictionary and reads values back, giving an empty
''' string for any absent key.
''' </summary>
Public Class CommandLine
    Public Shared Function getArgs() As Dictionary(Of String, String)
        Dim items() As String
        getArgs = New Dictionary(Of String, String)
        Dim args() As String = System.Environment.GetCommandLineArgs()

        If args.Length > 1 Then
            Dim s As String
            For Each s In args
                ' Splitting once keeps later equals signs in the value; arguments lacking one are
                ' skipped, and a repeated key keeps its last value.
                items = Split(s, "=", 2)
                If items.Length = 2 Then getArgs.Item(items(0)) = items(1)
            Next s
        End If
    End Function

    Public Shared Function getValue(ByVal comms As Dictionary(Of String, String), ByVal s As String) As String
        Dim o As String = ""
        If comms.TryGetValue(s, o) Then
            Return o
        End If
        Return ""
    End Function

End Class
