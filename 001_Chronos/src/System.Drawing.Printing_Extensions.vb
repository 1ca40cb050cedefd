''' <summary>
''' Helpers that rebuild printer settings from the installed printer matching their name, and test
''' whether a TimeSpan lies within a range.
''' </summary>
Module OtherExtensions
    Public Function RefreshSettings(ByRef printerSetting As Printing.PrinterSettings) As Printing.PrinterSettings
        If printerSetting IsNot Nothing Then
            For Each printer In Printing.PrinterSettings.InstalledPrinters
                If printer.ToString = printerSetting.PrinterName Then
                    Dim p = New Printing.PrinterSettings() With {.PrinterName = printer.ToString}
                    ' The ByRef argument is replaced by new settings carrying only the printer
                    ' name, so any other options it held are dropped.
                    printerSetting = p
                    Return p
                End If
            Next
        End If
        ' Reached when the input is Nothing or no installed printer has that name.
        Return Nothing
    End Function

    <Runtime.CompilerServices.Extension>
    Public Function Between(ByVal timespan As TimeSpan, ByVal beginn As TimeSpan, ByVal ende As TimeSpan) As Boolean
        ' Both ends are inclusive: 08:00 between 08:00 and 17:00 gives True.
        Return timespan >= beginn AndAlso timespan <= ende
    End Function

End Module
