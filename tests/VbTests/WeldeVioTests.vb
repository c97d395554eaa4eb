Imports System.IO
Imports WeldeVio
Imports Xunit

Public Class WeldeVioTests

    <Fact>
    Public Sub GeneralXmlWritesAndReadsBack()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString & ".xml")
        Dim xml As New clsGeneralXml(path)
        xml.initWriteXml()
        xml.setNewData("K1", "K2", "K3", "V")
        xml.xmlFileMake()
        Dim back As New clsGeneralXml(path)
        back.initReadXml()
        Assert.Equal("V", back.getValue("K1", "K2", "K3"))
    End Sub

End Class
