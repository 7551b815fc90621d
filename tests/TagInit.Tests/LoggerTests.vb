Imports RenleTro.Logger

Public Class LoggerTests

    <Fact>
    Public Sub FileLogger_WritesAtOrAboveItsLevel_EvenWithMissingArguments()
        Dim logger As New FileLogger(LogLevel.Warning)
        AppLogger.Add(logger)
        ' Verbose is below the Warning level the logger was built with, so this line must not
        ' reach the file.
        AppLogger.LogMsg(LogLevel.Verbose, "verbose {0}", "hidden-line")
        ' The format has two placeholders but only one argument, and the line must still be
        ' written.
        AppLogger.LogMsg(LogLevel.Error, "{0} {1}", "shown-line")
        AppLogger.LogMsgUncond(LogLevel.Verbose, "{0}", "unconditional-line")
        Dim text = File.ReadAllText(logger.FileName)
        Assert.DoesNotContain("hidden-line", text)
        Assert.Contains("shown-line", text)
        Assert.Contains("unconditional-line", text)
    End Sub

End Class
