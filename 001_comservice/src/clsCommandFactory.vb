' Turns a raw command string into a configured command object. getCommandInstance picks a template
' from the first four characters and builds a six-field comma-separated line: type, command, end
' condition, OK condition, file name and drive. create then splits that line into a request object
' and chooses the command class by the type field. A blank line, or one starting with #, yields a
' dummy that reports success without using the port.
Imports common

Public Class clsCommandFactory

    Private comDumpHandler As clsComFusionSplicer.ComDumpHandler = Nothing

    Public Sub New(Optional ByVal comDumpHandler As clsComFusionSplicer.ComDumpHandler = Nothing)
        Me.comDumpHandler = comDumpHandler
    End Sub

    ''' <summary>
    ''' Commands shorter than four characters get an empty prefix and fall to the generic text
    ''' template. The line is later split on commas, so a command, path or drive containing a comma
    ''' changes the field count and create throws. For example FT00ABC with path a.bin and drive 0
    ''' gives s,FT00ABC,FT00E,FT00E00,a.bin,0.
    ''' </summary>
    Public Function getCommandInstance(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings, ByVal command As String, Optional ByVal filePath As String = "", Optional ByVal sendDrive As String = "0") As clsCommandBase

        Dim procType As String = ""
        If 0 <= (command.Length - 4) Then
            procType = command.Substring(0, 4)
        End If
        Dim commandText As String = ""

        Select Case procType
            Case "FT00"
                commandText = "s," & command & ",FT00E,FT00E00," & filePath & "," & sendDrive

            Case "FT10"
                commandText = "s," & command & ",FT10E,FT10E00," & filePath & "," & sendDrive

            Case "FT01"
                ' Receive templates end with a comma, so the drive field is empty but still
                ' present. The OK condition is a regex whose named groups filesize (six hex digits
                ' here, eight for FT11) and checksum (two hex digits) are read by the receiving
                ' class.
                commandText = "r," & command & ",FT01E,FT01E00(?<filesize>[0-9a-fA-F]{6}?)(?<checksum>[0-9a-fA-F]{2}?)," & filePath & ","

            Case "FT11"
                commandText = "r," & command & ",FT11E,FT11E00(?<filesize>[0-9a-fA-F]{8}?)(?<checksum>[0-9a-fA-F]{2}?)," & filePath & ","

            Case "PO00"
                commandText = "t," & command & ",PO00E,PO00E00,,"

            Case "PU00"
                commandText = "t," & command & ",PU00E,PU00E00,,"

            Case "GD00"
                commandText = "t," & command & ",GD00E,GD00E00,,"
            Case "MM27"
                commandText = "mt," & command & ",MM27E,MM27E00,,"
            Case "MM09"
                commandText = "mt," & command & ",MM09E,MM09E00,,"


            Case "MM70"
                commandText = "mt," & command & ",MM70E,MM70E00,,"
            Case "IP65"
                ' The end condition here is a bare CRLF, which the mta class tests with EndsWith
                ' on each received message.
                commandText = "mta," & command & "," & vbCrLf & "," & vbCrLf & ",,"
            Case "FL00"
                commandText = "mta," & command & ",FLE00" & vbCrLf & ",FLE00" & vbCrLf & ",,"
            Case "MM65"
                commandText = "mt," & command & ",MM65E,MM65E00,,"
            Case "MM19"
                commandText = "mt," & command & ",MM19E,MM19E00,,"
            Case "FL01", "FL02", "FL03"
                commandText = "mta," & command & ",FLE00" & vbCrLf & ",FLE00" & vbCrLf & ",,"
            Case "FL10", "FL11", "FL12", "FL13"
                commandText = "mta," & command & ",FLE00" & vbCrLf & ",FLE00" & vbCrLf & ",,"
            Case "MM54"
                commandText = "t," & command & ",MM54E,MM54E00(?<filesize>[0-9a-fA-F]{8}?)(?<checksum>[0-9a-fA-F]{2}?),,"
            Case Else
                ' Unknown prefixes get empty end and OK conditions and are handled as single-reply
                ' text.
                commandText = "t," & command & ",,,,"

        End Select

        Return create(serialPortSetting, commandText)
    End Function

    '****************************************
    '*Description:生成
    '*History:2012 nov
    '****************************************
    Public Function create(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings, ByVal command As String) As clsCommandBase

        Dim product As clsCommandBase = Nothing
        If Trim(command) = "" Then
            product = New clsDummy(Nothing)
            Return product
        ElseIf command.Substring(0, 1) = "#" Then
            product = New clsDummy(Nothing)
            Return product
        End If

        ' Exactly six fields are required, so only a line with five commas is accepted.
        Dim commandOps As String() = Split(command, ",", , CompareMethod.Text)
        If commandOps.GetLength(0) <> 6 Then
            Throw New ApplicationException("Setting format error.")
        End If

        Dim model As New clsCmdReqInfo()

        model.cmdType = commandOps(0)
        model.cmdCommand = commandOps(1)
        model.cmdEndCond = commandOps(2)
        model.cmdOkCond = commandOps(3)
        model.cmdFileName = commandOps(4)
        model.cmdSendDrive = commandOps(5)

        Select Case model.cmdType
            Case "r"
                ' Two splicer modes use separate send and receive classes; all other modes use the
                ' standard ones.
                If initFusionSplicerType = FSType.S4CT72C_MODE2 OrElse initFusionSplicerType = FSType.S4CT73_MODE2 Then
                    product = New clsCommandReceive_s4ct72c(serialPortSetting)
                Else
                    product = New clsCommandReceive(serialPortSetting)
                End If

            Case "s"
                If initFusionSplicerType = FSType.S4CT72C_MODE2 OrElse initFusionSplicerType = FSType.S4CT73_MODE2 Then
                    product = New clsCommandSend_s4ct72c(serialPortSetting)
                Else
                    product = New clsCommandSend(serialPortSetting)
                End If

            Case "t"
                product = New clsCommandRecvText(serialPortSetting)
            Case "mt"
                product = New clsCommandRecvMultipleText(serialPortSetting)
            Case "mta"
                product = New clsCommandRecvMultipleTextAll(serialPortSetting)
            ' An unrecognised type is handled as single-reply text, and the request's type is
            ' rewritten to t so the result reports t.
            Case Else
                product = New clsCommandRecvText(serialPortSetting)
                model.cmdType = "t"
        End Select

        product.setCommandRequest(model)

        Return product
    End Function

    ''' <summary>
    ''' Overrides execute so nothing is connected or sent and the result is RETURN_OK;
    ''' afterCommandProc is therefore not reached through execute.
    ''' </summary>
    Public Class clsDummy
        Inherits clsCommandBase

        Public Sub New(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings)
            MyBase.New(serialPortSetting)
        End Sub


        Public Overrides Function execute() As clsCmdResInfo
            Dim model As New clsCmdResInfo
            model.result = clsComServiceReturnCode.RETURN_OK
            Return model
        End Function

        Protected Overrides Function afterCommandProc(ByVal cmd As clsCmdReqInfo) As clsCmdResInfo
            'Do nothing

            Dim model As clsCmdResInfo = Nothing

            Return model
        End Function
    End Class

End Class
