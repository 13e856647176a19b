' Decodes a fixed-layout binary record into a clsSplicerAlvariaDataInfo by copying byte ranges at
' hard-coded offsets and decoding them as ASCII. One running offset, allPositions, carries through
' analyze: each section adds a gap, then reads. Every field's position therefore depends on all
' the steps above it, and changing one step shifts every later field.
Option Strict On
Option Explicit On 
Option Infer Off

'////////////////////////////////////////////////////////////////////////////////////////////////////
'//                                                                                                //
'/// @class        clsAnalyzeBinaryForSplicerAlvaria.vb                                               ///
'//// "ComService.dll"                                                                             ////
'////////////////////////////////////////////////////////////////////////////////////////////////////

Imports common.modUtil

Public Class clsAnalyzeBinaryForSplicerAlvaria

#Region "データ情報クラス"
    Public Class clsSplicerAlvariaDataInfo
        Property splicerType As String = ""
        Property bid As String = ""
        Property serialNo As String = ""
        Property modelInfo As String = ""
        Property orderInfo As String = ""
        Property shipppingInfo As String = ""
        
        ''' <summary>
        ''' Stays Nothing until analyze fills it with exactly 64 entries.
        ''' </summary>
        Property partSerialNo As List(Of String) = Nothing
    End Class
#End Region

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Reads up to byte 6143, so binaryData needs at least 6144 bytes; a shorter array makes
    ''' Array.Copy throw before any result is returned.
    ''' </summary>
    Public Function analyze(binaryData As Byte(), _
                   Optional isLittleEndian As Boolean = True _
            ) As clsSplicerAlvariaDataInfo

        Dim allPositions As Integer = 0
        Dim instanceInfo As New clsSplicerAlvariaDataInfo
        Dim strvalue As String = ""
        Dim unvalue As Byte() = Nothing

        'BID
        allPositions = allPositions + Convert.ToInt32("0x00F0", 16)
        unvalue = New Byte(15) {}
        Array.Copy(binaryData, allPositions, unvalue, 0, 16)

        strvalue = System.Text.Encoding.ASCII.GetString(unvalue)

        allPositions = allPositions + 16
        instanceInfo.bid = strvalue

        'serialNo
        allPositions = allPositions + Convert.ToInt32("0x000F", 16)
        unvalue = New Byte(11) {}
        For lCount As Integer = 0 To 12 - 1
            Array.Copy(binaryData, allPositions, unvalue, lCount, 1)
            allPositions = allPositions + Convert.ToInt32("0x0010", 16)
        Next

        strvalue = System.Text.Encoding.ASCII.GetString(unvalue)

        instanceInfo.serialNo = strvalue

        'modelInfo
        allPositions = allPositions + Convert.ToInt32("0x0031", 16)
        unvalue = New Byte(15) {}
        Array.Copy(binaryData, allPositions, unvalue, 0, 16)


        allPositions = allPositions + 16
        strvalue = System.Text.Encoding.ASCII.GetString(unvalue)

        instanceInfo.modelInfo = strvalue

        'orderInfo
        allPositions = allPositions + Convert.ToInt32("0x0010", 16)
        unvalue = New Byte(15) {}
        Array.Copy(binaryData, allPositions, unvalue, 0, 16)


        allPositions = allPositions + 16
        strvalue = System.Text.Encoding.ASCII.GetString(unvalue)

        instanceInfo.orderInfo = strvalue

        'shipppingInfo
        allPositions = allPositions + Convert.ToInt32("0x0020", 16)
        unvalue = New Byte(15) {}
        Array.Copy(binaryData, allPositions, unvalue, 0, 16)


        allPositions = allPositions + 16
        strvalue = System.Text.Encoding.ASCII.GetString(unvalue)

        instanceInfo.shipppingInfo = strvalue

        '部分品ロット
        allPositions = allPositions + Convert.ToInt32("0x0DA0", 16)
        unvalue = New Byte(31) {}
        Dim listValue As List(Of String) = New List(Of String)

        For lcount As Integer = 0 To 63
            Array.Copy(binaryData, allPositions, unvalue, 0, 32)
            listValue.Add(Trim(System.Text.Encoding.ASCII.GetString(unvalue)))
            allPositions = allPositions + Convert.ToInt32("0x0020", 16)
        Next

        instanceInfo.partSerialNo = listValue

        'splicer Type
        instanceInfo.splicerType = instanceInfo.serialNo.Substring(0, 2)

        ' Only the first part lot goes into this log line.
        pbLogWriter.writeInfomation("SplicerAlvariaDataInfo[" & instanceInfo.splicerType & "/" & _
                                        instanceInfo.bid & "/" & _
                                        instanceInfo.serialNo & "/" & _
                                        instanceInfo.modelInfo & "/" & _
                                        instanceInfo.orderInfo & "/" & _
                                        instanceInfo.shipppingInfo & "/" & _
                                        instanceInfo.partSerialNo(0) & _
                                        "]")

        Return instanceInfo

    End Function

End Class
