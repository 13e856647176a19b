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

    ' Values are written little-endian (the analyzers' default) at the offsets each analyzer reads.
    Private Shared Sub Put(data As Byte(), offset As Integer, bytes As Byte())
        bytes.CopyTo(data, offset)
    End Sub

    <Fact>
    Public Sub SpliceDataRecordsOf94BytesAreDecodedInOrder()
        Dim data(2 * 94 - 1) As Byte
        Const r = 94 ' second record
        data(r) = 5 : data(r + 6) = 24
        Put(data, r + 12, Text.Encoding.ASCII.GetBytes("SM"))
        Put(data, r + 30, BitConverter.GetBytes(CUShort(150)))
        Put(data, r + 36, BitConverter.GetBytes(CShort(-250)))
        Put(data, r + 42, BitConverter.GetBytes(CUShort(95))) : Put(data, r + 44, BitConverter.GetBytes(CUShort(95)))
        Put(data, r + 46, BitConverter.GetBytes(CUShort(25)))
        Put(data, r + 50, Text.Encoding.ASCII.GetBytes("A1"))
        Put(data, r + 80, BitConverter.GetBytes(CShort(12)))
        Put(data, r + 90, BitConverter.GetBytes(CShort(7)))
        Dim list = New com_service.clsAnalyzeBinaryForSplicedataBin().analyze(data)
        Assert.Equal(2, list.Count)
        Dim rec = list(1)
        Assert.Equal(5, rec.status) : Assert.Equal(24, rec.year)
        Assert.Equal("SM", rec.splice_type) : Assert.Equal("A1", rec.memo)
        Assert.Equal(1.5, rec.angle_left) : Assert.Equal(-2.5, rec.deform) : Assert.Equal(0.025, rec.loss)
        Assert.Equal(9.5, rec.core_left) : Assert.Equal(9.5, rec.core_right)
        Assert.Equal(12, rec.standard_loss) : Assert.Equal(7, rec.electrode_position_tuning)
        Assert.Equal(0, list(0).status)
    End Sub

    <Fact>
    Public Sub MassSpliceDataRecordsOf192BytesCarryTwelveLossEntries()
        Dim data(2 * 192 - 1) As Byte
        Const r = 192
        data(r + 7) = 12
        Put(data, r + 8, Text.Encoding.ASCII.GetBytes("RIBBON12"))
        data(r + 38) = 15
        Put(data, r + 38 + 8 * 11 + 6, BitConverter.GetBytes(CUShort(123)))
        Put(data, r + 134, Text.Encoding.ASCII.GetBytes("M2"))
        Put(data, r + 170, BitConverter.GetBytes(CShort(-3)))
        Dim rec = New com_service.clsAnalyzeBinaryForSplicedataBinMass().analyze(data)(1)
        Assert.Equal(12, rec.fiber_num) : Assert.Equal("RIBBON12", rec.splice_name)
        Assert.Equal(1.5, rec.fib_loss(0).angle_left) : Assert.Equal(1.23, rec.fib_loss(11).estimate)
        Assert.Equal("M2", rec.memo) : Assert.Equal(-3, rec.electrode_position_tuning)
    End Sub

    <Fact>
    Public Sub PlusSpliceDataReadsExtendedFieldsOnlyWhenFormatVersionIsSet()
        Dim data(2 * 144 - 1) As Byte
        For Each r In {0, 144}
            Put(data, r + 12, Text.Encoding.ASCII.GetBytes("SM"))
            Put(data, r + 36, BitConverter.GetBytes(CShort(-150)))
            Put(data, r + 88, BitConverter.GetBytes(CShort(85)))
            data(r + 128) = 3
            Put(data, r + 140, BitConverter.GetBytes(CShort(250)))
        Next
        data(142) = 1 : data(144 + 142) = &HFF
        Dim list = New com_service.clsAnalyzeBinaryForSplicedataBinPlus().analyze(data)
        Assert.Equal("SM", list(0).name) : Assert.Equal(-1.5, list(0).core_angle) : Assert.Equal(-15, list(0).arc_power)
        Assert.Equal(3, list(0).detect_l) : Assert.Equal(2.5, list(0).splice_time)
        Assert.Equal(-15, list(1).arc_power)
        Assert.Equal(0, list(1).detect_l) : Assert.Equal(0, list(1).splice_time)
    End Sub

    <Fact>
    Public Sub SensorRecordOf73BytesIsBigEndian()
        Dim data(72) As Byte
        data(0) = &H1 : data(1) = &H2C
        data(5) = 25
        data(6) = &H3 : data(7) = &HE8
        data(16) = 1
        data(32) = &HFF : data(33) = &HFE
        data(54) = 1 : data(55) = 0
        data(65) = 1 : data(72) = 1
        Dim s = New com_service.clsAnalyzeBinaryForSencorBin().analyze(data)
        Assert.Equal(3.0, s.acPower) : Assert.Equal(77.0, s.temperatureDegF) : Assert.Equal(1000, s.aPressure)
        Assert.True(s.switch(0)) : Assert.False(s.switch(1))
        Assert.Equal(-2, s.motorPalse(0)) : Assert.Equal(256, s.ledBrx)
        Assert.False(s.fan(0)) : Assert.True(s.fan(1)) : Assert.True(s.arc) : Assert.False(s.h12v)
    End Sub

    <Fact>
    Public Sub InspectionRecordOf214Bytes()
        Dim data(213) As Byte
        Put(data, 16, BitConverter.GetBytes(123456))
        Put(data, 48, BitConverter.GetBytes(0.25))
        Put(data, 64, BitConverter.GetBytes(CShort(7)))
        Put(data, 96, BitConverter.GetBytes(CUShort(65000)))
        Put(data, 128, BitConverter.GetBytes(CShort(2024)))
        Put(data, 140, BitConverter.GetBytes(CShort(-5)))
        Put(data, 212, BitConverter.GetBytes(CShort(9)))
        Dim i = New com_service.clsAnalyzeBinaryForInspect().analyze(data)
        Assert.Equal(123456L, i.x.leftFiberCenter) : Assert.Equal(0.25, i.x.coreOffsetDataStd)
        Assert.Equal(7S, i.y.led0) : Assert.Equal(65000US, i.y.cblv)
        Assert.Equal(2024S, i.longTime.year) : Assert.Equal(-5S, i.temp)
        Assert.Equal(9S, i.motorData.mdtData5.focusCoeff) : Assert.Equal(0S, i.motorData.mdtData4.focusCoeff)
    End Sub

    <Fact>
    Public Sub T502sInspectionRecordOf848Bytes()
        Dim data(847) As Byte
        Put(data, 0, BitConverter.GetBytes(CShort(2025)))
        Put(data, 18, BitConverter.GetBytes(CShort(31)))
        Put(data, 64, BitConverter.GetBytes(10000000000L))
        Put(data, 120, BitConverter.GetBytes(0.5))
        Put(data, 138, BitConverter.GetBytes(CShort(4)))
        Put(data, 456, BitConverter.GetBytes(-2L))
        Put(data, 492, BitConverter.GetBytes(CUShort(40000)))
        Put(data, 844, BitConverter.GetBytes(CShort(11)))
        Put(data, 846, BitConverter.GetBytes(CShort(33)))
        Dim i = New com_service.clsAnalyzeBinaryForInspect_t502s().analyze(data)
        Assert.Equal(2025S, i.longTime.year) : Assert.Equal(31S, i.temp)
        Assert.Equal(10000000000L, i.x.left_fiber_center) : Assert.Equal(0.5, i.x.core_offset_data_std) : Assert.Equal(4S, i.x.errPixel)
        Assert.Equal(-2L, i.y.left_fiber_center) : Assert.Equal(40000US, i.y.cblv)
        Assert.Equal(11S, i.kp_value) : Assert.Equal(33S, i.press)
    End Sub

    <Fact>
    Public Sub T72cInspectionRecordOf852BytesAndZ2cpRecordOf1000Bytes()
        Dim data(999) As Byte
        Put(data, 64, BitConverter.GetBytes(10000000000L))
        Put(data, 120, BitConverter.GetBytes(0.75))
        Put(data, 138, BitConverter.GetBytes(CShort(4)))
        Put(data, 530, BitConverter.GetBytes(CShort(6)))
        Put(data, 824, BitConverter.GetBytes(CShort(21)))
        Put(data, 850, BitConverter.GetBytes(CShort(33)))
        Put(data, 856, BitConverter.GetBytes(4000000000UI))
        Put(data, 888, BitConverter.GetBytes(-9L))
        Put(data, 928 + 56, BitConverter.GetBytes(CUInt(5)))
        Put(data, 928 + 64, BitConverter.GetBytes(77L))
        Dim analyzer = New com_service.clsAnalyzeBinaryForInspect_t72c()

        Dim t72c = analyzer.analyze(data.Take(852).ToArray())
        Assert.Equal(10000000000L, t72c.x.left_fiber_center) : Assert.Equal(0.75, t72c.x.core_offset_data_std)
        Assert.Equal(4S, t72c.x.errPixel) : Assert.Equal(6S, t72c.y.errPixel)
        Assert.Equal(21S, t72c.motor_drive_time_5) : Assert.Equal(33S, t72c.press)
        Assert.Null(t72c.detect_left)

        Dim z2cp = analyzer.analyze_z2cp(data)
        Assert.Equal(0.75, z2cp.x.core_offset_data_std) : Assert.Equal(0S, z2cp.x.errPixel) : Assert.Equal(33S, z2cp.press)
        Assert.Equal(4000000000UI, z2cp.detect_left.ln) : Assert.Equal(-9L, z2cp.detect_left.bright_sum)
        Assert.Equal(5UI, z2cp.detect_right.height2) : Assert.Equal(77L, z2cp.detect_right.core_bright)
    End Sub

    <Fact>
    Public Sub SpliceDataWithATrailingPartRecordGivesTheWholeRecordsOnly()
        ' More than half a record left over: a whole record and 60% of one.
        Assert.Single(New com_service.clsAnalyzeBinaryForSplicedataBin().analyze(New Byte(94 + 56 - 1) {}))
        Assert.Single(New com_service.clsAnalyzeBinaryForSplicedataBinMass().analyze(New Byte(192 + 115 - 1) {}))
        Assert.Single(New com_service.clsAnalyzeBinaryForSplicedataBinPlus().analyze(New Byte(144 + 86 - 1) {}))
    End Sub

End Class
