' Registers a job through the scheduler's registration form into a temporary SCHEDULE_SET.xml,
' then reloads that file with clsScheduleSetXml. It checks that getJOB selects the job only for a
' window ending on its minute.
Imports System.IO
Imports Xunit

' スケジューラ（067）：登録画面で入れたジョブが SCHEDULE_SET.xml に載り、その分の起動判定で選ばれる。
Public Class SelsaLiaTests

    <Fact>
    Public Sub RegisteredJobIsDueInItsMinuteOnly()
        Dim setXml As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".xml")
        Using frm As New SelsaLia.FrmRegistration
            frm.SetXmlPath = setXml
            ' The fifth value "9" comes back from getJobTimeH as "09", so the stored hour is
            ' zero-padded.
            Dim values() As String = {"9999", "サンプル", "001", "テスト商事", "9", "5", "RECEIVE", "受信", "", "", "0"}
            For i As Integer = 0 To values.Length - 1
                frm.txtItems(i).Text = values(i)
            Next
            Assert.True(frm.Registration())
        End Using

        Dim scs As New IT2ScheCommonLib.clsScheduleSetXml(setXml)
        Assert.True(scs.initScheduleSetXml())
        Dim rows() As DataRow = Nothing
        ' The window 09:00–09:05 includes the 09:05 end minute, so the job is returned here. The
        ' next window, which starts at 09:05, does not return it.
        Assert.True(scs.getJOB(rows, New DateTime(2026, 12, 14, 9, 0, 0), New DateTime(2026, 12, 14, 9, 5, 0)))
        Assert.Single(rows)
        Assert.Equal("RECEIVE", scs.getJobID(rows(0)))
        Assert.Equal("09", scs.getJobTimeH(rows(0)))
        ' 時分の文字列比較：窓の始まりの分は含まない
        Assert.False(scs.getJOB(rows, New DateTime(2026, 12, 14, 9, 5, 0), New DateTime(2026, 12, 14, 9, 59, 0)))
        File.Delete(setXml)
    End Sub

End Class
