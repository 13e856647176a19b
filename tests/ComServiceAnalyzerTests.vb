Imports Xunit

Public Class ComServiceAnalyzerTests

    <Fact>
    Public Sub IdentificationFileGivesBidSerialAndType()
        Dim data(6143) As Byte
        Dim bid = Text.Encoding.ASCII.GetBytes("BID0123456789ABC")
        Array.Copy(bid, 0, data, &HF0, 16)
        Dim serial = "73X000000123"
        For i = 0 To 11
            data(&H10F + 16 * i) = CByte(AscW(serial(i)))
        Next
        Dim info = New com_service.clsAnalyzeBinaryForSplicerAlvaria().analyze(data)
        Assert.Equal("BID0123456789ABC", info.bid)
        Assert.Equal(serial, info.serialNo)
        Assert.Equal("73", info.splicerType)
        Assert.Equal(64, info.partSerialNo.Count)
    End Sub

End Class
