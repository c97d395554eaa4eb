' Round-trips clsScheduleJobqXml: two jobs are saved and reloaded through a new instance, then
' getJOB is asked for jobs due in a time window. J1 at 09:05 is found for the window 09:00 to
' 09:05, but not for the window starting at 09:05, and J2 at 10:00 lies outside both windows. So
' the window's end is inclusive and its start is not.
Imports System.IO
Imports IT2ScheCommonLib
Imports Xunit

Public Class IT2ScheCommonLibTests

    <Fact>
    Public Sub JobQueueSavesJobsAndFindsThoseDueInTheWindow()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".xml")
        Dim q As New clsScheduleJobqXml(file)
        Assert.True(q.initScheduleJobqXml())
        q.setNewData("20261214", "4900000000001", "チェーン", "U1", "ユーザ", "09", "05", "J1", "受信", "", "", "0", "", "", "")
        q.setNewData("20261214", "4900000000001", "チェーン", "U1", "ユーザ", "10", "00", "J2", "出力", "", "", "0", "", "", "")
        Assert.True(q.xmlFileMake())

        Dim back As New clsScheduleJobqXml(file)
        back.initScheduleJobqXml()
        Dim rows() As DataRow = Nothing
        Assert.True(back.getJOB(rows, New DateTime(2026, 12, 14, 9, 0, 0), New DateTime(2026, 12, 14, 9, 5, 0)))
        Assert.Single(rows)
        Assert.Equal("J1", rows(0)("JOB_ID"))
        Assert.False(back.getJOB(rows, New DateTime(2026, 12, 14, 9, 5, 0), New DateTime(2026, 12, 14, 9, 59, 0)))
    End Sub

End Class
