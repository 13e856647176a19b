' Decodes a fixed-layout 73-byte sensor status record into a clsSencorInfo object. analyze walks
' the buffer with a single seek offset, reading fields in a fixed order and skipping reserved
' gaps. Each 16-bit value is read high byte first. Flag bytes become Booleans, where any nonzero
' byte counts as True. The motor pulse values are the only signed fields, and convertByteToSByte
' supplies their sign.
Option Strict Off
Option Explicit On

Public Class clsAnalyzeBinaryForSencorBin
    ''' <summary>
    ''' Holds one decoded reading; analyze fills the arrays by fixed index, so each array's length
    ''' must match its loop in analyze.
    ''' </summary>
    Public Class clsSencorInfo

        Public Property acPower() As Double                             'AC Power(kW)
        Public Property dcPower() As Double                             'DC Power(kW)
        Public Property dcRemaining() As Integer                        'DC Remaining(%)
        Public Property temperatureDegC() As Integer                    'Temperature(C)
        Public Property temperatureDegF() As Double                     'Temperature(F)
        Public Property aPressure() As Integer                          'Pressure(%)
        Public Property fo() As Boolean                                 'FourceOut
        Public Property motorSencor() As Boolean()                      'motor 1-6 Sencor
        Public Property [switch]() As Boolean()                         'switch 1-6 state
        Public Property hClamp() As Boolean()                           'External Heater 1-4 Clamp
        Public Property monitor() As Boolean                            'External Monitor
        Public Property dcOut() As Boolean                              'External DC Output
        Public Property dcIn() As Boolean                               'External DC Input
        Public Property motorPalse() As Integer()                       'Motor 1-6 Pulse
        Public Property led() As Boolean()                              'Illumination LED 1-6
        Public Property ledBrx() As Integer                             'LEDBRX
        Public Property ledBry() As Integer                             'LEDBRY
        Public Property fan() As Boolean()                              'Fan 1-4
        Public Property ht() As Boolean()                               'Sencor HT 1-4 Clamp
        Public Property pov() As Boolean                                'PDBOV
        Public Property h12v() As Boolean                               'H12OV
        Public Property arc() As Boolean                                'ARC

        ''' <summary>
        ''' The arrays are sized 6, 6, 4, 6, 6, 2 and 4 here, and analyze writes into them without
        ''' resizing, so shortening any of them would make analyze throw IndexOutOfRangeException.
        ''' </summary>
        Public Sub New()
            acPower = 0                             'AC Power(kW)
            dcPower = 0                             'DC Power(kW)
            dcRemaining = 0                         'DC Remaining(%)
            temperatureDegC = 0                     'Temperature(C)
            temperatureDegF = 0                     'Temperature(F)
            aPressure = 0                           'Pressure(%)
            fo = False                              'FourceOut
            motorSencor = New Boolean() {False, False, False, False, False, False}        'motor 1-6 Sencor
            [switch] = New Boolean() {False, False, False, False, False, False}           'switch 1-6 state
            hClamp = New Boolean() {False, False, False, False}                           'External Heater 1-4 Clamp
            monitor = False                         'External Monitor
            dcOut = False                           'External DC Output
            dcIn = False                            'External DC Input
            motorPalse = New Integer() {0, 0, 0, 0, 0, 0}                                 'Motor 1-6 Pulse
            led = New Boolean() {False, False, False, False, False, False}                'Illumination LED 1-6
            ledBrx = 0                              'LEDBRX
            ledBry = 0                              'LEDBRY
            fan = New Boolean() {False, False}                                            'Fan 1-4
            ht = New Boolean() {False, False, False, False}                               'Sencor HT 1-4 Clamp
            pov = False                             'PDBOV
            h12v = False                            'H12OV
            arc = False                             'ARC
        End Sub
    End Class

    ''' <summary>
    ''' Needs at least 73 bytes (offsets 0 to 72); a shorter array throws IndexOutOfRangeException
    ''' partway through, and bytes past offset 72 are ignored.
    ''' </summary>
    Function analyze(binaryData As Byte(), Optional isLittleEndian As Boolean = False) As clsSencorInfo
        Dim result As New clsSencorInfo

        Dim seek As Integer = 0
        Dim u8 As Byte = 0
        Dim u8_L As Byte = 0

        'AC Power(kW)
        u8 = binaryData(seek)
        seek += 1
        u8_L = binaryData(seek)
        seek += 1
        ' Big-endian hundredths of a kW, e.g. bytes &H01, &H2C give 1*256+44 = 300, stored as 3.0.
        result.acPower = (u8 * &H100 + u8_L) / 100

        'DC Power(kW)
        u8 = binaryData(seek)
        seek += 1
        u8_L = binaryData(seek)
        seek += 1
        result.dcPower = (u8 * &H100 + u8_L) / 100

        '6. DC Remaining(%)
        u8 = binaryData(seek)
        seek += 1
        result.dcRemaining = u8

        'Temperature(C)
        u8 = binaryData(seek)
        seek += 1
        ' u8 still holds this byte when Fahrenheit is derived from it next, e.g. 25 becomes
        ' 25*1.8+32 = 77.0; being unsigned, the Celsius value is limited to 0 to 255.
        result.temperatureDegC = u8

        'Temperature(F)
        result.temperatureDegF = u8 * 1.8 + 32

        'Pressure(kPa)
        u8 = binaryData(seek)
        seek += 1
        u8_L = binaryData(seek)
        seek += 1
        ' Unsigned, so the pressure range is 0 to 65535; it occupies offsets 6 and 7.
        result.aPressure = u8 * &H100 + u8_L

        'FourceOut
        u8 = binaryData(seek) : seek += 1
        ' Any nonzero byte gives True, not just 1.
        result.fo = CBool(u8)

        'motor 1-6 Sencor
        For i As Integer = 0 To 5
            ' The motor sensor flags occupy offsets 9 to 14; the single reserved byte after them
            ' puts the switch block at offset 16.
            u8 = binaryData(seek) : seek += 1
            result.motorSencor(i) = CBool(u8)
        Next

        '13. Reserve x 1
        seek += 1

        'switch 1-6 state
        For i As Integer = 0 To 5
            u8 = binaryData(seek) : seek += 1
            result.switch(i) = CBool(u8)
        Next

        'External Heater 1-4 Clamp
        For i As Integer = 0 To 3
            ' The heater clamp flags occupy offsets 22 to 25; monitor, DC output and DC input
            ' follow at 26 to 28, then three reserved bytes.
            u8 = binaryData(seek) : seek += 1
            result.hClamp(i) = CBool(u8)
        Next

        'External Monitor
        u8 = binaryData(seek) : seek += 1
        result.monitor = CBool(u8)

        'External DC Output
        u8 = binaryData(seek) : seek += 1
        result.dcOut = CBool(u8)

        'External DC Input
        u8 = binaryData(seek) : seek += 1
        result.dcIn = CBool(u8)

        '22. Reserve x 3
        seek += 3

        'Motor 1-6 Pulse
        For i As Integer = 0 To 5
            ' The pulses occupy offsets 32 to 43, two bytes per motor, high byte first.
            u8 = binaryData(seek) : seek += 1
            u8_L = binaryData(seek) : seek += 1
            ' The high byte is treated as signed so the pair reads as a 16-bit two's-complement
            ' value, e.g. &HFF, &H38 gives -1*256+56 = -200.
            result.motorPalse(i) = CInt(convertByteToSByte(u8)) * &H100 + u8_L
        Next

        '29. Reserve x 4
        seek += 4

        'Illumination LED 1-6
        For i As Integer = 0 To 5
            ' The LED flags start at offset 48, after four reserved bytes; the LED X and Y pairs
            ' follow at 54 and 56.
            u8 = binaryData(seek) : seek += 1
            result.led(i) = CBool(u8)
        Next

        'LEDBRX
        u8 = binaryData(seek) : seek += 1
        u8_L = binaryData(seek) : seek += 1
        result.ledBrx = u8 * &H100 + u8_L

        'LEDBRY
        u8 = binaryData(seek) : seek += 1
        u8_L = binaryData(seek) : seek += 1
        result.ledBry = u8 * &H100 + u8_L

        '35. Reserve x 6
        seek += 6

        'Fan 1-4

        u8 = binaryData(seek) : seek += 1
        ' The fan bytes sit at offsets 64 and 65, after six reserved bytes, and fill the
        ' two-element fan array.
        result.fan(0) = CBool(u8)
        u8_L = binaryData(seek) : seek += 1
        result.fan(1) = CBool(u8_L)

        'Sencor HT 1-4 Clamp
        For i As Integer = 0 To 3
            u8 = binaryData(seek) : seek += 1
            result.ht(i) = CBool(u8)
        Next

        'PDBOV
        u8 = binaryData(seek) : seek += 1
        result.pov = CBool(u8)

        'H12OV
        u8 = binaryData(seek) : seek += 1
        result.h12v = CBool(u8)

        'ARC
        u8 = binaryData(seek) : seek += 1
        ' The ARC flag is the last byte read, at offset 72.
        result.arc = CBool(u8)

        Return result
    End Function
    ''' <summary>
    ''' Reinterprets a byte as two's complement: values below &amp;H80 are kept, and higher values
    ''' map to the range -128 to -1.
    ''' </summary>
    Private Function convertByteToSByte(data As Byte) As SByte
        Dim result As SByte = 0
        If data >= &H80 Then
            ' For example, &HC8 (200) becomes -(256-200) = -56, which always stays within SByte
            ' range, so CSByte cannot overflow.
            result = CSByte(-(&H100 - data))
        Else
            result = CSByte(data)
        End If
        Return result
    End Function
End Class
