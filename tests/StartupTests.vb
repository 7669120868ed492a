Imports System.IO
Imports Xunit

Public Class StartupTests
    <Fact>
    Sub RunsInsideTrialThenOnlyNotesExpiry()
        ' A fresh temporary working directory limits the scan to this test's logs.
        Directory.SetCurrentDirectory(Directory.CreateTempSubdirectory().FullName)
        File.WriteAllLines("u_ex1.log", {"#Fields: cs-uri-stem", "/", "/a"})
        Dim trialFile = Path.Combine(AppContext.BaseDirectory, "IISLogs.trial")
        Dim logFile = Path.Combine(AppContext.BaseDirectory, "IISLogs.log")
        ' Removing the stamp starts a new 30-day trial on the next run.
        File.Delete(trialFile)
        File.Delete(logFile)
        IISLogsEXE.Startup.Main()
        Assert.Contains("30 days", File.ReadAllText(logFile))
        Assert.Contains("u_ex1.log: 2 requests", File.ReadAllText(logFile))
        ' The open handle keeps the new log locked during the run, so a failure note is expected.
        Using File.Create("u_ex2.log")
            IISLogsEXE.Startup.Main()
        End Using
        Assert.Contains("failed", File.ReadAllText(logFile))

        ' An old stamp puts the trial past expiry, so no counting should happen.
        File.WriteAllText(trialFile, "2000-01-01")
        File.Delete(logFile)
        IISLogsEXE.Startup.Main()
        Assert.Contains("expired", File.ReadAllText(logFile))
        Assert.DoesNotContain("requests", File.ReadAllText(logFile))
    End Sub
End Class
