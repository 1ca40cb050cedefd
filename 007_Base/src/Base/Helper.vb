Imports System.Windows.Forms

Namespace Base
    Public Class Helper

        ''' <summary>
        ''' Returns one entry per option or value in command line order, and an empty array for no
        ''' input. Only text after "=" becomes a value. Example: "-t5000" yields t, 5, 0, 0, 0, each
        ''' with "True".
        ''' </summary>
        Public Shared Function ParseArguments(ByVal arguments As IEnumerable(Of String), Optional ByVal simpleParameter As String = "-", Optional ByVal wordParameter As String = "--", Optional ByVal wordValueSeparator As Char = "="c) As Argument()
            Dim results As New List(Of Argument)
            Dim valueCount As Integer = 0

            For Each arg As String In arguments
                ' Trimmed first, so the path comparison and the prefix tests ignore surrounding
                ' blanks.
                arg = arg.Trim

                'don't parse program path
                If String.Compare(arg, Application.ExecutablePath, True) = 0 Then
                    'add {dir}, {exe}, {app} variables
                    results.Add(New Argument("{exe}", arg))
                    ' The path match ignores case.
                    results.Add(New Argument("{dir}", IO.Path.GetDirectoryName(arg)))
                    results.Add(New Argument("{app}", IO.Path.GetFileNameWithoutExtension(arg)))

                ElseIf arg.EndsWith(".vshost.exe") Then
                    'don't parse visual studio special executable
                    'add {dir}, {exe}, {app} variables
                    results.Add(New Argument("{exe}", arg))
                    results.Add(New Argument("{dir}", IO.Path.GetDirectoryName(arg)))
                    results.Add(New Argument("{app}", IO.Path.GetFileNameWithoutExtension(arg)))

                ElseIf arg.StartsWith(simpleParameter) Then
                    'simple parameter handling starts here

                    If arg.StartsWith(wordParameter) Then 'simply remove the dashes

                        If arg.Contains(wordValueSeparator) Then 'we got a value handled by a wordValueSeparator
                            ' The first "=" splits the name from the value. Example:
                            ' "--timeout=5000" has "=" at index 9, so the name is Substring(2, 7)
                            ' = "timeout" and the value is "5000". Any later "=" stays in the
                            ' value.
                            results.Add(New Argument(arg.Substring(wordParameter.Length, arg.IndexOf(wordValueSeparator) - wordParameter.Length), arg.Substring(arg.IndexOf(wordValueSeparator) + 1)))
                        Else 'no wordValueSeparator, assume that "simplified" parameter is enabled
                            ' A word option without "=" gets the value "True".
                            results.Add(New Argument(arg.Substring(wordParameter.Length), True.ToString()))
                        End If

                    Else 'well, not having a value splitter and also no value would be a Bad Move(TM)
                        'now it could either be 
                        '-1   option with value
                        'or
                        '-abc multiple options without value

                        If arg.Contains(wordValueSeparator) Then 'we have a value
                            Dim seperatorIndex As Integer = arg.IndexOf(wordValueSeparator)
                            ' Only the single character before "=" takes the value. Example:
                            ' "-vt=5000" gives t = "5000", then v = "True".
                            results.Add(New Argument(arg.Substring(seperatorIndex - 1, 1), arg.Substring(seperatorIndex + 1)))

                            ' Cuts off that character and the value so the loop below sees only
                            ' the remaining flags.
                            arg = arg.Substring(0, seperatorIndex - 1)
                        End If

                        'if it did not have a value, these lines will just simply iterate over all possible parameters
                        'if, however, there was a parameter, the value of it will not be hit by this loop
                        For Each c As Char In arg
                            ' Dashes are skipped, so "--" never reaches here and "-abc" gives a, b
                            ' and c.
                            If c <> simpleParameter Then
                                results.Add(New Argument(c, Boolean.TrueString))
                            End If
                        Next
                    End If

                Else
                    'value handling goes here, this is the easiest of all
                    results.Add(New Argument("Value" & valueCount.ToString, arg))
                    ' Positional values are counted separately from options, starting at Value0.
                    valueCount += 1
                End If
            Next

            Return results.ToArray()
        End Function

    End Class
End Namespace
