Namespace Global.IISLogs
    Public Class LogAnalyzer
        Public Sub runProcessing()
            For Each logFile In Directory.GetFiles(".", "*.log")
                ' Lines starting with "#" are IIS directive headers and are not counted, so one
                ' header plus two paths gives 2 requests.
                Dim requests = File.ReadLines(logFile).Count(Function(line) Not line.StartsWith("#"))
                TrialLicense.createLogFile(Path.GetFileName(logFile) & ": " & requests & " requests")
            Next
        End Sub
    End Class
End Namespace
