Namespace Global.IISLogs
    Public Class TrialLicense
        Public Shared Function checkTrialStatus() As Integer
            Dim trialFile = Path.Combine(AppContext.BaseDirectory, "IISLogs.trial")
            ' The first run stamps today's date, which starts the trial.
            If Not File.Exists(trialFile) Then File.WriteAllText(trialFile, Date.Today.ToString("yyyy-MM-dd"))
            ' Ten days after the stamp gives 20, a future stamp clamps to 30, and after day 30 the
            ' result goes negative.
            Return 30 - Math.Max(0, (Date.Today - Date.Parse(File.ReadAllText(trialFile))).Days)
        End Function

        Public Shared Sub createLogFile(message As String)
            ' Each message is appended with a timestamp prefix.
            File.AppendAllText(Path.Combine(AppContext.BaseDirectory, "IISLogs.log"), Now & " " & message & Environment.NewLine)
        End Sub
    End Class
End Namespace
