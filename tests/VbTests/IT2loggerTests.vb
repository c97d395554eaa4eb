' Checks that clsLogger writes only while IT2log.xml exists beside its assembly, and only at or
' above the configured level. With level info, DEBUG is dropped while INFO and ERR are written to
' OUT_FILE plus ".log" in Shift_JIS, and each line carries the logger name followed by a tab.
Imports System.IO
Imports Xunit

Public Class IT2loggerTests

    <Fact>
    Public Sub LoggerWritesOnlyWhileSettingFileExistsAndByLevel()
        Dim xmlPath As String = Path.Combine(Path.GetDirectoryName(GetType(IT2logger.clsLogger).Assembly.Location), "IT2log.xml")
        Dim outFile As String = Path.Combine(Path.GetTempPath(), "log_" & Guid.NewGuid.ToString("N"))
        Dim log As New IT2logger.clsLogger("DB_LOG")
        ' Before the settings file exists, nothing is written.
        log.ERR("before")
        Assert.False(File.Exists(outFile & ".log"))
        File.WriteAllText(xmlPath, "<LOG><DEFAULT><LOG_LEVEL>info</LOG_LEVEL><OUT_FILE>" & outFile & "</OUT_FILE></DEFAULT></LOG>")
        Try
            log.DEBUG("hidden")
            log.INFO("shown")
            log.ERR("error")
        Finally
            ' The settings file is removed in Finally so that no later test finds logging switched
            ' on.
            File.Delete(xmlPath)
        End Try
        Dim logText As String = File.ReadAllText(outFile & ".log", System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.DoesNotContain("hidden", logText)
        Assert.Contains("DB_LOG" & vbTab & "shown", logText)
        Assert.Contains("ERR", logText)
    End Sub

End Class
