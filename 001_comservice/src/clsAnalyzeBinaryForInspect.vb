' Decodes a fixed-layout binary inspection record into a tree of plain property objects, reading
' fields strictly in sequence with one byte cursor. The analyze method fills two identically
' shaped 64-byte measurement blocks (stored in x, then y), a six-value timestamp, seven standalone
' shorts and six ten-byte motor entries, consuming 214 bytes in all. Every multi-byte read goes
' through modBinaryUtil with the same isLittleEndian flag, so a single flag sets the byte order of
' the whole record. The order of the reads in analyze, not the order of the class declarations,
' defines the wire format, so any layout change must be made there first.
Imports common

''' <summary>
''' Holds no fields of its own, so each analyze call works only on its arguments and returns a newly
''' built result; one instance can be reused for many records.
''' </summary>
Public Class clsAnalyzeBinaryForInspect
    ''' <summary>
    ''' Reads offsets 0 through 213 of binaryData and ignores any bytes after that, so a record
    ''' needs at least 214 bytes. The method does no length or null check itself; what happens on a
    ''' short array depends on modBinaryUtil. isLittleEndian defaults to True and is passed
    ''' unchanged to every read.
    ''' </summary>
    Public Function analyze(ByVal binaryData As Byte(), Optional ByVal isLittleEndian As Boolean = True) As clsInspectionDataInfo
        Dim version As String = ""

        Dim byData As Byte = Nothing
        Dim bData3 As Byte() = New Byte(2) {}
        Dim bData5 As Byte() = New Byte(4) {}
        Dim bData9 As Byte() = New Byte(8) {}
        Dim inspectionDataInfo As New clsInspectionDataInfo()
        Dim indexVersionString As String = ""
        ' Single read cursor shared by every section. Each read is followed by advancing it by
        ' that field's width: 2 for shorts, 4 for the centre values and 8 for the double. A read
        ' whose advance does not match its width would shift every later field.
        Dim index = 0
        Dim idleData As New inspectionDataXy()
        ' First block spans bytes 0–63: eight shorts at 0–15, two 4-byte centres at 16–23, four
        ' shorts at 24–31, cblv at 32, six K values at 34–45, the average at 46, the double at
        ' 48–55, two more shorts at 56–59, then 4 skipped bytes.
        idleData.led0 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.led1 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.led2 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.point = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.leftFiberAngle = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.rightFiberAngle = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.leftMsIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.rightMsIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' The two centre values are read over 4 bytes each, because the cursor advances by 4, and
        ' are stored in Long properties.
        idleData.leftFiberCenter = modBinaryUtil.getIntFromBytes(binaryData, index, isLittleEndian)
        index += 4
        idleData.rightFiberCenter = modBinaryUtil.getIntFromBytes(binaryData, index, isLittleEndian)
        index += 4
        idleData.leftAfterIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.rightAfterIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.leftBb = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.rightBb = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' cblv is the only value in the block read as unsigned, so its range is 0 to 65535 rather
        ' than the signed short range used by its neighbours.
        idleData.cblv = modBinaryUtil.getUnsignedShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.valueK0 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.valueK1 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.valueK2 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.valueK3 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.valueK4 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.valueK5 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.coreOffsetDataAve = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' The standard deviation is the only 8-byte field, at block offset 48 (absolute 48 for x,
        ' 112 for y).
        idleData.coreOffsetDataStd = modBinaryUtil.getDoubleFromBytes(binaryData, index, isLittleEndian)
        index += 8
        idleData.electrodePosition = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        idleData.errPixel = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' Block offsets 60–63 are skipped without being read. This makes the block 64 bytes long,
        ' so the second block starts at offset 64; dropping these advances would misalign
        ' everything after them.
        index += 2
        index += 2

        inspectionDataInfo.x = idleData

        ' Second block, stored in y, repeats the first block's field sequence and widths at bytes
        ' 64–127. The two blocks are parsed by duplicated code, so a layout change must be applied
        ' to both sequences to keep them in step.
        Dim electrodeStartData As New clsAnalyzeBinaryForInspect.inspectionDataXy()
        electrodeStartData.led0 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.led1 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.led2 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.point = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.leftFiberAngle = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.rightFiberAngle = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.leftMsIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.rightMsIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.leftFiberCenter = modBinaryUtil.getIntFromBytes(binaryData, index, isLittleEndian)
        index += 4
        electrodeStartData.rightFiberCenter = modBinaryUtil.getIntFromBytes(binaryData, index, isLittleEndian)
        index += 4
        electrodeStartData.leftAfterIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.rightAfterIo = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.leftBb = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.rightBb = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.cblv = modBinaryUtil.getUnsignedShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.valueK0 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.valueK1 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.valueK2 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.valueK3 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.valueK4 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.valueK5 = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.coreOffsetDataAve = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.coreOffsetDataStd = modBinaryUtil.getDoubleFromBytes(binaryData, index, isLittleEndian)
        index += 8
        electrodeStartData.electrodePosition = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        electrodeStartData.errPixel = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' Same 4-byte skip as the first block, leaving the cursor at 128 for the timestamp.
        index += 2
        index += 2

        inspectionDataInfo.y = electrodeStartData

        Dim longTimeData As New clsAnalyzeBinaryForInspect.longTime()
        ' Timestamp is six 2-byte values at bytes 128–139, read in year, month, day, hour, minute,
        ' second order. They are copied raw with no range checks, so an impossible date passes
        ' through unchanged.
        longTimeData.year = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        longTimeData.month = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        longTimeData.day = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        longTimeData.hour = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        longTimeData.minute = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        longTimeData.second = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2

        inspectionDataInfo.longTime = longTimeData

        ' Seven standalone shorts follow at bytes 140–153, stored directly on the result object.
        inspectionDataInfo.temp = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        inspectionDataInfo.press = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        inspectionDataInfo.arcPower = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        inspectionDataInfo.meltLeft = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        inspectionDataInfo.meltRight = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        inspectionDataInfo.leftFibinsPos = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        inspectionDataInfo.rightFibinsPos = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2

        ' Motor section starts at byte 154 and holds six entries of five shorts (10 bytes) each.
        ' Entry i starts at 154 + 10*i; for example, entry 3 occupies 184–193, and entry 5 ends at
        ' byte 213.
        Dim mtData As New clsAnalyzeBinaryForInspect.mdtData()
        ' The loop counter decides which named slot receives each entry. The Select Case covers
        ' exactly 0–5, matching the loop bounds, so all six slots are assigned in order.
        For i = 0 To 5
            ' A fresh object is created on each pass, so the six slots never share one instance.
            Dim mtDataMotor As New clsAnalyzeBinaryForInspect.mdtDataMotor()
            mtDataMotor.ret = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
            index += 2
            mtDataMotor.result = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
            index += 2
            mtDataMotor.runPulse = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
            index += 2
            mtDataMotor.pulseRate = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
            index += 2
            mtDataMotor.focusCoeff = modBinaryUtil.getShortFromBytes(binaryData, index, isLittleEndian)
            index += 2
            Select Case i
                Case 0
                    mtData.mdtData0 = mtDataMotor
                Case 1
                    mtData.mdtData1 = mtDataMotor
                Case 2
                    mtData.mdtData2 = mtDataMotor
                Case 3
                    mtData.mdtData3 = mtDataMotor
                Case 4
                    mtData.mdtData4 = mtDataMotor
                Case 5
                    mtData.mdtData5 = mtDataMotor
            End Select
        Next
        inspectionDataInfo.motorData = mtData

        Return inspectionDataInfo

    End Function
    ''' <summary>
    ''' Result container returned by analyze. x and y hold the first and second measurement blocks
    ''' in parse order, and motorData holds the six motor entries.
    ''' </summary>
    Public Class clsInspectionDataInfo
        Public Property x As clsAnalyzeBinaryForInspect.inspectionDataXy
        Public Property y As clsAnalyzeBinaryForInspect.inspectionDataXy
        Public Property longTime As clsAnalyzeBinaryForInspect.longTime
        Public Property temp As Short
        Public Property press As Short
        Public Property arcPower As Short
        Public Property meltLeft As Short
        Public Property meltRight As Short
        Public Property leftFibinsPos As Short
        Public Property rightFibinsPos As Short
        Public Property motorData As clsAnalyzeBinaryForInspect.mdtData
    End Class
    ''' <summary>
    ''' One measurement block. Its properties are declared in the same order they are read; the 4
    ''' skipped bytes at the end of each block have no property.
    ''' </summary>
    Public Class inspectionDataXy
        Public Property led0 As Short
        Public Property led1 As Short
        Public Property led2 As Short
        Public Property point As Short
        Public Property leftFiberAngle As Short
        Public Property rightFiberAngle As Short
        Public Property leftMsIo As Short
        Public Property rightMsIo As Short
        Public Property leftFiberCenter As Long
        Public Property rightFiberCenter As Long
        Public Property leftAfterIo As Short
        Public Property rightAfterIo As Short
        Public Property leftBb As Short
        Public Property rightBb As Short
        Public Property cblv As UShort
        Public Property valueK0 As Short
        Public Property valueK1 As Short
        Public Property valueK2 As Short
        Public Property valueK3 As Short
        Public Property valueK4 As Short
        Public Property valueK5 As Short
        Public Property coreOffsetDataAve As Short
        Public Property coreOffsetDataStd As Double
        Public Property electrodePosition As Short
        Public Property errPixel As Short

    End Class
    ''' <summary>
    ''' Raw timestamp parts kept as shorts rather than a DateTime, so a consumer must validate them
    ''' before building a date from them.
    ''' </summary>
    Public Class longTime
        Public Property year As Short
        Public Property month As Short
        Public Property day As Short
        Public Property hour As Short
        Public Property minute As Short
        Public Property second As Short
    End Class
    ''' <summary>
    ''' Six motor slots held as separate properties instead of an array; analyze fills them by loop
    ''' index through its Select Case.
    ''' </summary>
    Public Class mdtData
        Public Property mdtData0 As clsAnalyzeBinaryForInspect.mdtDataMotor
        Public Property mdtData1 As clsAnalyzeBinaryForInspect.mdtDataMotor
        Public Property mdtData2 As clsAnalyzeBinaryForInspect.mdtDataMotor
        Public Property mdtData3 As clsAnalyzeBinaryForInspect.mdtDataMotor
        Public Property mdtData4 As clsAnalyzeBinaryForInspect.mdtDataMotor
        Public Property mdtData5 As clsAnalyzeBinaryForInspect.mdtDataMotor
    End Class
    ''' <summary>
    ''' One 10-byte motor entry made of five signed shorts, declared in read order.
    ''' </summary>
    Public Class mdtDataMotor
        Public Property ret As Short
        Public Property result As Short
        Public Property runPulse As Short
        Public Property pulseRate As Short
        Public Property focusCoeff As Short
    End Class
End Class
