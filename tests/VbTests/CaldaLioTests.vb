Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Xunit

Public Class CaldaLioTests

    ' プレビュー画面のビューアが持つレポートの印刷設定を見るための派生クラス
    Private Class PreviewProbe
        Inherits CaldaLio.clsPrint
        Public Sub New(ds As DataSet, rpt As String, setting As String, id As String)
            MyBase.New(ds, rpt, setting, id)
        End Sub
        Public ReadOnly Property Options As PrintOptions
            Get
                Return CType(crv.ReportSource, ReportDocument).PrintOptions
            End Get
        End Property
    End Class

    <Fact>
    Public Sub PrepareReportAppliesTheSavedSettingsOfItsReportOnly()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(dir)
        Dim rpt As String = Path.Combine(dir, "R1.rpt")
        File.WriteAllText(rpt, "R1")
        Dim setting As String = Path.Combine(dir, "GN.xml")
        Dim gn As New WeldeVio.clsGeneralXml(setting)
        gn.initWriteXml()
        gn.setNewData("PRINTSETTING", "R1", "ORIENTATION", "TATE")
        gn.setNewData("PRINTSETTING", "R1", "MARGINL", "20")
        gn.setNewData("PRINTSETTING", "R1", "PAPERSOURCE", "MANUAL")
        gn.setNewData("PRINTSETTING", "R2", "ORIENTATION", "YOKO")
        gn.xmlFileMake()

        Dim ds As New DataSet
        ds.Tables.Add("T").Columns.Add("A")
        Using frm As New PreviewProbe(ds, rpt, setting, "R1")
            Assert.True(frm.PrepareReport(False))
            Assert.Equal(PaperOrientation.Portrait, frm.Options.PaperOrientation)
            Assert.Equal(1134, frm.Options.PageMargins.leftMargin)
            Assert.Equal(PaperSource.Manual, frm.Options.PaperSource)
        End Using
        Using frm As New PreviewProbe(ds, rpt, setting, "R2")
            Assert.True(frm.PrepareReport(False))
            Assert.Equal(PaperOrientation.Landscape, frm.Options.PaperOrientation)
        End Using
    End Sub

End Class
