' Runs the log analyzer only when the trial check returns zero or more days, logging status
' through createLogFile. A processing failure sets exit code 1 and logs its message.
Option Strict On
Option Explicit On 

Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports IISLogs

Module Startup

    <STAThread()> _
    Sub Main()

        Dim analyzer As New IISLogs.LogAnalyzer
        Dim i As New IISLogs.TrialLicense
        Dim days As Integer
        days = IISLogs.TrialLicense.checkTrialStatus()
        If days >= 0 Then
            Try
                ' Any day count other than 36500 logs the remaining days before processing.
                If days <> 36500 Then
                    IISLogs.TrialLicense.createLogFile("IISLogs is ok to run, there is " & CStr(days) & " days left on the IISlogs trial version.  If you find IISLogs useful, please visit http://www.logtool.example and purchase a full version copy.")
                End If
                analyzer.runProcessing()
            Catch ex As Exception
                Environment.ExitCode = 1
                IISLogs.TrialLicense.createLogFile("IISLogs failed: " & ex.Message)
            End Try
        Else
            ' Errors while writing the expiry message are swallowed, so the exit code stays
            ' unchanged.
            Try
                IISLogs.TrialLicense.createLogFile("IISlogs trial version has expired. Please visit http://www.logtool.example and purchase a full version copy.")
            Catch ex As Exception
            End Try
        End If
    End Sub

End Module
