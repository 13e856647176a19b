' Frames byte arrays into the fusion splicer's block protocol over a serial port and reassembles
' the device's replies. The public communicate, syncSend and syncRecv methods take the class-wide
' lock. send splits the payload into blocks of at most 508 bytes, each behind a 4-byte header, and
' recv reads header-then-payload blocks until a one-pass or end status arrives. The nested
' clsSerialPort singleton owns the SerialPort and does the byte-level reading, writing and hex
' dumps. The clsFileRecvInfo singleton holds the received and total sizes that the _s4ct72c
' receive path updates for progress queries. open must be called before any transfer, and every
' instance of the outer class shares the same port, lock and size state.
Option Strict On
Imports System.IO.Ports
Imports System.Threading
Imports com_service.clsComFusionSplicer.clsFileRecvInfo


''' <summary>
''' All instances obtain the same clsSerialPort and clsFileRecvInfo singletons and lock on the
''' shared syncObject, so creating a second instance neither opens a second port nor resets the size
''' counters.
''' </summary>
Public Class clsComFusionSplicer

#Region "共有定数"

    ''' <summary>1byte目のtransTypeを表す定数／コマンド</summary>
    Private Const TRANS_TYPE_COMMAND As Byte = &H0
    ''' <summary>1byte目のtransTypeを表す定数／データ</summary>
    Private Const TRANS_TYPE_DATA As Byte = &H10
    ''' <summary>1byte目のtransStatusを表す定数／後続あり</summary>
    Private Const TRANS_STATUS_HAS_NEXT As Byte = &H0
    ''' <summary>1byte目のtransStatusを表す定数／開始</summary>
    Private Const TRANS_STATUS_START As Byte = &H1
    ''' <summary>1byte目のtransStatusを表す定数／終了</summary>
    Private Const TRANS_STATUS_END As Byte = &H2
    ''' <summary>1byte目のtransStatusを表す定数／単独</summary>
    Private Const TRANS_STATUS_ONE_PASS As Byte = &H3
    ''' <summary>2byte目のtransIdを表す定数</summary>
    Private Const TRANS_ID As Byte = 0
    ''' <summary>１com最大バイト数</summary>
    Private Const LEN_MAX_COM_BYTE As Integer = 512
    ''' <summary>com-header部のlength</summary>
    Private Const LEN_COM_HEADER As Integer = 4
    ''' <summary>１comで転送できる最大データサイズ</summary>
    Private Const LEN_MAX_COM_DATA As Integer = 508
#End Region

#Region "フィールド"
    ''' <summary>シリアル通信クラス</summary>
    Private serialPort As clsSerialPort = Nothing
    ''' <summary>ファイル受信状態を保持する</summary>
    Private fileRecvInfo As clsFileRecvInfo = Nothing
    ''' <summary>１comSEND後に呼び出されるデリゲート関数を保持する</summary>
    Private afterOneSendHandlerCallBack As AfterOneSendHandler = Nothing
    ''' <summary>１comRECV後に呼び出されるデリゲート関数を保持する</summary>
    Private afterOneRecvHandlerCallBack As AfterOneRecvHandler = Nothing
    ''' <summary>デバッグメッセージ出力に呼び出されるデリゲート関数を保持する</summary>
    Private debugMsgHandlerCallBack As DebugMsgHandler = Nothing
    ''' <summary>send間隔[msec]</summary>
    Private sendInterval As Integer = 0
#End Region


#Region "コンストラクタ"

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     コンストラクタ。
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Public Sub New(Optional ByVal handler As SerialDataReceivedEventHandler = Nothing)
        ' Only the first call in the process creates the port wrapper, so the DataReceived handler
        ' passed here is attached only if no instance existed before; handlers passed by later
        ' instances are ignored.
        serialPort = clsSerialPort.getInstance(handler)
        ' Shared size state, read by getFileRecvRecvSize and getFileRecvTotalSize and written by
        ' recv_s4ct72c.
        fileRecvInfo = clsFileRecvInfo.getInstance()
    End Sub

#End Region

#Region "シリアルポート制御(Open/Close/IsOpen)"
    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     シリアルポートを開きます。
    ''' </summary>
    ''' <param name="spSetting">シリアルポートの設定</param>
    ''' ----------------------------------------------------------------------
    Public Sub open(ByVal spSetting As structSerialPortSettings)
        ' Applies the port settings, or only the timeouts when the shared port is already open. It
        ' may throw once the open retries are used up, and in that case sendInterval keeps its
        ' previous value.
        serialPort.open(spSetting)
        ' Stored per instance, so two instances sharing the same port can pace their blocks
        ' differently.
        sendInterval = spSetting.sendInterval

        ' For the TYPE_S4CT72C and TYPE_S4C splicer types the configured interval is overridden
        ' with 0, so send and send_s4ct72c go straight to the next block without the busy wait.
        If common.modUtil.initFusionSplicerType = common.modUtil.FSType.TYPE_S4CT72C Then
            sendInterval = 0
        ElseIf common.modUtil.initFusionSplicerType = common.modUtil.FSType.TYPE_S4C Then
            sendInterval = 0
        End If
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     シリアルポートを閉じます。
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Public Sub close()
        ' Delegates to the shared port, so closing through any instance closes it for all
        ' instances.
        serialPort.close()
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     シリアルポートの状態を返します。
    ''' </summary>
    ''' <returns>True : PortOpen, False： PortClose</returns>
    ''' ----------------------------------------------------------------------
    Public Function isOpen() As Boolean
        Return serialPort.isOpen()
    End Function

#End Region

#Region "com直後のcallBack設定/解除"
    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     1com SEND後に呼び出されるデリゲート関数を追加します。
    ''' </summary>
    ''' <param name="handler">呼び出されるデリゲート関数</param>
    ''' ----------------------------------------------------------------------
    Public Sub setAfterOneSendHandlerCallBack(ByVal handler As AfterOneSendHandler)
        ' Replaces rather than combines handlers: a second call drops the earlier handler, and
        ' passing Nothing turns the notification off.
        Me.afterOneSendHandlerCallBack = handler
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     1com SEND後に呼び出されるデリゲート関数を呼び出します。
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Private Sub doAfterOneSendHandlerCallBack(ByVal data As Byte(), ByVal isLittleEndian As Boolean)
        'コールバックが登録されていないときはなにもしない
        If afterOneSendHandlerCallBack Is Nothing Then
            ' Returning before decoding means no header parsing or payload copy happens when no
            ' handler is registered.
            Exit Sub
        End If

        'com_headerから必要な情報を取得する
        Dim transType As Byte = getTransTypeFromComHeader(data, isLittleEndian)
        Dim transStatus As Byte = getTransStatusFromComHeader(data, isLittleEndian)
        Dim transId As Byte = getTransIdFromComHeader(data, isLittleEndian)
        Dim transLength As Short = getTransLengthFromComHeader(data, isLittleEndian)

        ' data is a full frame built by makeSendData, with 4 header bytes followed by transLength
        ' payload bytes, so the payload starts at offset LEN_COM_HEADER. For a 20-byte one-pass
        ' block, transLength is 20 and bytes 4..23 are copied. The handler gets its own copy, so
        ' changes it makes do not touch the frame that was written.
        Dim dataBytes(transLength - 1) As Byte
        Array.Copy(data, LEN_COM_HEADER, dataBytes, 0, transLength)

        ' transType and transStatus arrive split out of the first byte. For example, a first byte
        ' of &H11 gives transType &H10 (data) and transStatus 1 (start).
        Me.afterOneSendHandlerCallBack(transType, transStatus, transId, transLength, dataBytes)
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     1com RECV後に呼び出されるデリゲート関数を追加します。
    ''' </summary>
    ''' <param name="handler">呼び出されるデリゲート関数</param>
    ''' ----------------------------------------------------------------------
    Public Sub setAfterOneRecvHandlerCallBack(ByVal handler As AfterOneRecvHandler)
        Me.afterOneRecvHandlerCallBack = handler
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     1com RECV後に呼び出されるデリゲート関数を呼び出します。
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Private Sub doAfterOneRecvHandlerCallBack(ByVal header As Byte(), ByVal data As Byte(), ByVal isLittleEndian As Boolean)
        'コールバックが登録されていないときはなにもしない
        If Me.afterOneRecvHandlerCallBack Is Nothing Then
            Exit Sub
        End If

        'com_headerから必要な情報を取得する
        Dim transType As Byte = getTransTypeFromComHeader(header, isLittleEndian)
        Dim transStatus As Byte = getTransStatusFromComHeader(header, isLittleEndian)
        Dim transId As Byte = getTransIdFromComHeader(header, isLittleEndian)
        Dim transLength As Short = getTransLengthFromComHeader(header, isLittleEndian)

        ' Unlike the send side, the payload arrives in a separate buffer starting at index 0. That
        ' buffer is the 512-byte one reused across blocks, so only its first transLength bytes
        ' belong to this block, and only those are copied for the handler.
        Dim dataBytes(transLength - 1) As Byte
        Array.Copy(data, 0, dataBytes, 0, transLength)

        Me.afterOneRecvHandlerCallBack(transType, transStatus, transId, transLength, dataBytes)
    End Sub
#End Region

#Region "デバッグメッセージ設定/解除"
    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     デバッグメッセージが出力されたときに、呼び出されるデリゲート関数を設定します。
    ''' </summary>
    ''' <param name="handler">呼び出されるデリゲート関数</param>
    ''' ----------------------------------------------------------------------
    Public Sub setDebugMsgHandlerCallBack(ByVal handler As DebugMsgHandler)
        ' Stores the handler both here and in the shared clsSerialPort, so the last instance to
        ' call this decides where port-level messages such as open retries and read timeouts go
        ' for every instance.
        Me.debugMsgHandlerCallBack = handler

        'internal-classにも同様に設定する
        serialPort.setDebugMsgHandlerCallBack(handler)
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     デバッグメッセージ出力時に呼び出されるデリゲート関数を呼び出します。
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Private Sub doDebugMsgHandlerCallBack(ByVal msg As String)
        'コールバックが登録されていないときはなにもしない
        If Me.debugMsgHandlerCallBack Is Nothing Then
            Exit Sub
        End If

        Me.debugMsgHandlerCallBack.Invoke(msg)

    End Sub
#End Region

#Region "ダンプハンドラ設定/解除"
    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     ダンプデータを出力先に出力するデリゲート関数を設定します。
    ''' </summary>
    ''' <param name="handler">ダンプデータを出力先に書き込むデリゲート関数</param>
    ''' ----------------------------------------------------------------------
    Public Sub setComDumpHandlerCallBack(ByVal handler As ComDumpHandler)
        ' Dump output is produced only inside clsSerialPort, on every write and block read. This
        ' instance keeps no copy of the handler, so the last setter across all instances wins.
        serialPort.setComDumpHandlerCallBack(handler)
    End Sub
#End Region

#Region "通信系public関数"
    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機にコマンドを発行し、そのレスポンスを取得します。
    ''' </summary>
    ''' <param name="isCommand">送信データはコマンドならtrue,データならfalse</param>
    ''' <param name="data">送信バイナリデータ</param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns>コマンドの実行結果</returns>
    ''' ----------------------------------------------------------------------
    Public Function communicateCommand(
            ByVal isCommand As Boolean, ByVal data As Byte(), Optional ByVal isLittleEndian As Boolean = True) As Byte()
        Dim recvData As Byte()
        ' Holding the shared lock across both send and recv stops another thread's transfer from
        ' slipping in between this command and its reply, since the port and its input buffer are
        ' shared by every instance.
        SyncLock syncObject
            Me.send(isCommand, data, isLittleEndian) : recvData = Me.recv(isLittleEndian)
        End SyncLock
        Return recvData
    End Function

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機にコマンドを発行し、そのレスポンスを取得します。
    ''' </summary>
    ''' <param name="isCommand">送信データはコマンドならtrue,データならfalse</param>
    ''' <param name="data">送信バイナリデータ</param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns>コマンドの実行結果</returns>
    ''' ----------------------------------------------------------------------
    Public Function communicateCommand_s4ct72c(
            ByVal isCommand As Boolean, ByVal data As Byte(), Optional ByVal isLittleEndian As Boolean = True) As Byte()
        Dim recvData As Byte()
        ' Same pairing as communicateCommand but through the _s4ct72c variants. A data send may
        ' stop early when the splicer has already started replying, and the reply is read with
        ' bulk reads while the shared received size is updated.
        SyncLock syncObject
            Me.send_s4ct72c(isCommand, data, isLittleEndian) : recvData = Me.recv_s4ct72c(isLittleEndian)
        End SyncLock
        Return recvData
    End Function

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機にコマンドを発行します.
    ''' </summary>
    ''' <param name="isCommand">送信データはコマンドならtrue,データならfalse</param>
    ''' <param name="data">送信バイナリデータ</param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' ----------------------------------------------------------------------
    Public Sub syncSend(
            ByVal isCommand As Boolean, ByVal data As Byte(), Optional ByVal isLittleEndian As Boolean = True)
        ' Sends without waiting for a reply. A caller that pairs this with syncRecv releases the
        ' lock in between, so another thread could use the port before the reply is read.
        SyncLock syncObject
            Me.send(isCommand, data, isLittleEndian)
        End SyncLock
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機からoneCommunicate分のデータを受信します.
    ''' </summary>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns>受信データ</returns>
    ''' ----------------------------------------------------------------------
    Public Function syncRecv(Optional ByVal isLittleEndian As Boolean = True) As Byte()
        Dim recvData As Byte()
        SyncLock syncObject
            ' Reads one complete reply made of blocks until a one-pass or end status. It throws on
            ' a timeout or a malformed header, and nothing already received is returned in that
            ' case.
            recvData = Me.recv(isLittleEndian)
        End SyncLock
        Return recvData
    End Function

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機からoneCommunicate分のデータを受信します.
    ''' </summary>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns>受信データ</returns>
    ''' ----------------------------------------------------------------------
    Public Function syncRecv_s4ct72c(Optional ByVal isLittleEndian As Boolean = True) As Byte()
        Dim recvData As Byte()
        SyncLock syncObject
            ' Uses the bulk-read receive that also publishes the received size, so a progress
            ' reader calling getFileRecvRecvSize sees the value grow while this call blocks.
            recvData = Me.recv_s4ct72c(isLittleEndian)
        End SyncLock
        Return recvData
    End Function
#End Region

#Region "通信系private関数"
    ''' <summary>
    ''' Monitor.Enter on the same shared syncObject that the SyncLock blocks use; each enterLock has
    ''' to be matched by exitLock on the same thread.
    ''' </summary>
    Private Sub enterLock()
        System.Threading.Monitor.Enter(syncObject)
    End Sub

    ''' <summary>
    ''' Monitor.Exit throws SynchronizationLockException when the calling thread does not hold the
    ''' lock.
    ''' </summary>
    Private Sub exitLock()
        System.Threading.Monitor.Exit(syncObject)
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機にコマンド実行後見合った分のデータを発行します.
    ''' </summary>
    ''' <param name="isCommand">送信データはコマンドならtrue,データならfalse</param>
    ''' <param name="data">送信バイナリデータ</param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' ----------------------------------------------------------------------
    Private Sub send(ByVal isCommand As Boolean, ByVal data As Byte(), Optional ByVal isLittleEndian As Boolean = True)
        ' Splits data into blocks of at most LEN_MAX_COM_DATA bytes and writes each with its own
        ' header. For 1200 bytes, block 0 is START with 508 bytes from offset 0. Block 1 at offset
        ' 508 is HAS_NEXT with 508 bytes, because 508+508=1016 is below 1200. Block 2 at offset
        ' 1016 is END with 184 bytes, because 1016+508 reaches 1200. A payload of 1..508 bytes
        ' goes out as a single ONE_PASS block.
        Dim transType As Byte = If(isCommand, TRANS_TYPE_COMMAND, TRANS_TYPE_DATA)
        Dim blockPos As Integer = 0
        Dim sendCount As Integer = 0
        Dim dataLength As Integer = data.GetLength(0)
        Dim com_length As Integer = 0

        Dim sw As New System.Diagnostics.Stopwatch

        ' データ長が0なので例外
        If dataLength = 0 Then
            ' An empty payload throws before anything is written, so the port sees no header at
            ' all.
            Throw New ApplicationException("send error : data => 0byte")
        End If

        Do
            Dim transStatus As Byte
            'First Block
            If sendCount = 0 Then
                ' Exactly 508 bytes still fits in one block; 509 bytes becomes START with 508
                ' bytes followed by END with 1 byte.
                If dataLength <= LEN_MAX_COM_DATA Then
                    '1com通信で送信する場合
                    transStatus = TRANS_STATUS_ONE_PASS
                    com_length = data.GetLength(0)
                Else
                    transStatus = TRANS_STATUS_START
                    '最大パケット数のデータを送出する
                    com_length = LEN_MAX_COM_DATA
                End If
            Else
                'Last Block
                If blockPos + LEN_MAX_COM_DATA >= dataLength Then
                    ' blockPos has already advanced by 508 per block, so this tests whether the
                    ' remaining bytes fit in one block. For 1016 bytes the second block has
                    ' blockPos 508, and 508+508=1016 is at least 1016, giving END with 508 bytes.
                    transStatus = TRANS_STATUS_END
                    com_length = dataLength - blockPos
                Else
                    transStatus = TRANS_STATUS_HAS_NEXT
                    com_length = LEN_MAX_COM_DATA
                End If
            End If

            '送信データ作成
            Dim sendData As Byte() = makeSendData(
                                            transType, transStatus, TRANS_ID, data, blockPos, com_length, isLittleEndian)

            ' sendCount is passed only so the dump handler can number the block and shorten or
            ' skip the dumps of later blocks. sendData discards unread input before each write, so
            ' anything the splicer sent between blocks is dropped.
            serialPort.sendData(sendData, , sendCount)
            ' The callback fires after each block is written, not once per call, and receives that
            ' block's header fields decoded back from the frame.
            doAfterOneSendHandlerCallBack(sendData, isLittleEndian)

            ' Leaving right after the final block means no interval wait follows the last write.
            If transStatus = TRANS_STATUS_ONE_PASS OrElse transStatus = TRANS_STATUS_END Then
                Exit Do
            End If

            sendCount += 1
            blockPos += LEN_MAX_COM_DATA

            ' Busy-waits with Sleep(0) for sendInterval milliseconds between blocks, measured from
            ' after the write. With sendInterval at 0 or below, the condition already holds and no
            ' wait happens.
            sw.Restart()
            '送信間隔補正用ウェイト
            Do Until (sendInterval <= sw.ElapsedMilliseconds)
                Threading.Thread.Sleep(0)
            Loop
        Loop
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機にコマンド実行後見合った分のデータを発行します.
    ''' </summary>
    ''' <param name="isCommand">送信データはコマンドならtrue,データならfalse</param>
    ''' <param name="data">送信バイナリデータ</param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' ----------------------------------------------------------------------
    Private Sub send_s4ct72c(ByVal isCommand As Boolean, ByVal data As Byte(), Optional ByVal isLittleEndian As Boolean = True)
        ' Same block splitting and pacing as send, with one added rule: before each data block,
        ' and never for commands, it checks for unread input and stops sending if the splicer has
        ' already started answering.
        Dim transType As Byte = If(isCommand, TRANS_TYPE_COMMAND, TRANS_TYPE_DATA)
        Dim blockPos As Integer = 0
        Dim sendCount As Integer = 0
        Dim dataLength As Integer = data.GetLength(0)
        Dim com_length As Integer = 0

        Dim sw As New System.Diagnostics.Stopwatch

        ' データ長が0なので例外
        If dataLength = 0 Then
            Throw New ApplicationException("send error : data => 0byte")
        End If

        Do
            Dim transStatus As Byte

            ' The check runs before sendData, whose DiscardInBuffer would otherwise drop the
            ' waiting bytes; stopping here leaves them for recv_s4ct72c. Because it can trigger
            ' before the first block, a data call may write nothing at all and only log a warning,
            ' with no exception raised.
            If transType = TRANS_TYPE_DATA And serialPort.getBytesToRead > 0 Then
                ' The warning records the pending byte count and how many blocks had already gone
                ' out.
                common.modUtil.pbLogWriter.writeWarning(
                    "send_s4ct72c() exit. transtype:" & transType & " read:" & serialPort.getBytesToRead().ToString() & " sendCount:" & sendCount)
                Exit Do
            End If

            'First Block
            If sendCount = 0 Then
                If dataLength <= LEN_MAX_COM_DATA Then
                    '1com通信で送信する場合
                    transStatus = TRANS_STATUS_ONE_PASS
                    com_length = data.GetLength(0)
                Else
                    transStatus = TRANS_STATUS_START
                    '最大パケット数のデータを送出する
                    com_length = LEN_MAX_COM_DATA
                End If
            Else
                'Last Block
                If blockPos + LEN_MAX_COM_DATA >= dataLength Then
                    transStatus = TRANS_STATUS_END
                    com_length = dataLength - blockPos
                Else
                    transStatus = TRANS_STATUS_HAS_NEXT
                    com_length = LEN_MAX_COM_DATA
                End If
            End If

            '送信データ作成
            Dim sendData As Byte() = makeSendData(
                                            transType, transStatus, TRANS_ID, data, blockPos, com_length, isLittleEndian)

            serialPort.sendData(sendData, , sendCount)
            doAfterOneSendHandlerCallBack(sendData, isLittleEndian)

            If transStatus = TRANS_STATUS_ONE_PASS OrElse transStatus = TRANS_STATUS_END Then
                Exit Do
            End If

            sendCount += 1
            blockPos += LEN_MAX_COM_DATA

            sw.Restart()
            '送信間隔補正用ウェイト
            Do Until (sendInterval <= sw.ElapsedMilliseconds)
                Threading.Thread.Sleep(0)
            Loop
        Loop
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     com_header直後のデータを作成します。com_header部は作成しません。
    ''' </summary>
    ''' <param name="transType">com_header部のtransTypeを指定する</param>
    ''' <param name="transStatus">com_header部のtransStatusを指定する</param>
    ''' <param name="transId">com_header部のtransIdを指定する</param>
    ''' <param name="data">送信するデータを指定する</param>
    ''' <param name="offset">送信するデータの開始位置を指定する</param>
    ''' <param name="length">送信するデータの長さを指定する</param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns>com_header直後のデータ</returns>
    ''' ----------------------------------------------------------------------
    Private Function makeSendData(ByVal transType As Byte,
                                  ByVal transStatus As Byte, ByVal transId As Byte, ByVal data As Byte(),
                                  ByVal offset As Integer, ByVal length As Integer, ByVal isLittleEndian As Boolean) As Byte()
        ' Builds one frame. Byte 0 is transType OR transStatus, for example &H10 Or &H2 = &H12 for
        ' a data end block. Byte 1 is transId, and bytes 2-3 hold the payload length in the
        ' requested byte order. They are followed by length bytes copied from data starting at
        ' offset. The frame is at most 4+508 = 512 bytes, equal to LEN_MAX_COM_BYTE.
        Dim byteValues As New List(Of Byte)()
        ' Both send methods pass at most 508 here, well inside the Short range.
        Dim transLength As Short = CShort(length)
        byteValues.Add(CByte(transType Or transStatus))
        byteValues.Add(transId)
        ' Only the length field depends on isLittleEndian, and the getTrans*FromComHeader readers
        ' decode it with the same flag.
        byteValues.AddRange(New List(Of Byte)(common.modBinaryUtil.getBytesFromShort(transLength, isLittleEndian)))
        For i As Integer = 0 To length - 1
            byteValues.Add(data(i + offset))
        Next

        Return byteValues.ToArray()
    End Function

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機からoneCommunicate分のデータを受信します.
    ''' </summary>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns>受信データ</returns>
    ''' ----------------------------------------------------------------------
    Private Function recv(Optional ByVal isLittleEndian As Boolean = True) As Byte()
        ' Reads a reply block by block: a 4-byte header that is validated, then exactly
        ' transLength payload bytes. Each payload is appended to resData until a ONE_PASS or END
        ' status arrives. Every byte goes through readByteWithTimeoutRetry, so any read timeout
        ' aborts the whole reply with a TimeoutException.
        Dim resData As New List(Of Byte)()

        'recvBufferを準備する
        Dim comHeader As Byte() = New Byte(LEN_COM_HEADER - 1) {}
        ' Sized to a full frame, but no more than 508 payload bytes are ever read into it, since
        ' checkComHeader rejects larger lengths before the payload read.
        Dim dataBuffer As Byte() = New Byte(LEN_MAX_COM_BYTE - 1) {}

        '読み込んだ数をカウントする変数
        Dim totalLength As Integer = 0
        '読み込み回数をカウントする変数
        Dim recvCount As Integer = 0

        Do
            ' １block分読込む
            serialPort.receiveDataBinary(comHeader, LEN_COM_HEADER, recvCount)
            '受信データのチェック
            checkComHeader(comHeader, isLittleEndian)

            ' Status and length are taken only after checkComHeader has thrown on a bad type,
            ' status or length, so transLength here is within 1..508.
            Dim transStatus As Byte = getTransStatusFromComHeader(comHeader, isLittleEndian)
            Dim transLength As Short = getTransLengthFromComHeader(comHeader, isLittleEndian)

            'com_headerを除き受信する
            serialPort.receiveDataBinary(dataBuffer, transLength, recvCount)


            'データ受信
            For i As Integer = 0 To transLength - 1
                resData.Add(dataBuffer(i))
            Next

            ' The callback receives the header and the shared buffer. Bytes past transLength may
            ' be left over from an earlier, longer block, and doAfterOneRecvHandlerCallBack copies
            ' only the first transLength.
            doAfterOneRecvHandlerCallBack(comHeader, dataBuffer, isLittleEndian)

            ' recvBufferの1個目が開始フラグでない場合、例外(説明が入る+終了)
            If recvCount = 0 AndAlso transStatus <> TRANS_STATUS_START AndAlso transStatus <> TRANS_STATUS_ONE_PASS Then
                ' The first-block check runs after the payload is read and the callback has fired,
                ' so a reply that opens with HAS_NEXT or END still reaches the handler before the
                ' exception. Later blocks are not checked for order; a START in the middle simply
                ' continues the loop.
                Throw New ApplicationException("recv error : first transStatus =>" + CStr(transStatus))
            End If

            If transStatus = TRANS_STATUS_ONE_PASS OrElse transStatus = TRANS_STATUS_END Then
                Exit Do
            End If

            ' recvCount also numbers the blocks for the serial layer's dumps, so later blocks of a
            ' long reply can be dumped in shortened form or skipped according to
            ' doComDumpHandlerCallBack's thresholds.
            recvCount += 1
        Loop

        Return resData.ToArray()
    End Function

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機からoneCommunicate分のデータを受信します.
    ''' </summary>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns>受信データ</returns>
    ''' ----------------------------------------------------------------------
    Private Function recv_s4ct72c(Optional ByVal isLittleEndian As Boolean = True) As Byte()
        ' Same framing as recv, with three differences. Payloads are read in bulk through
        ' receiveDataBinary2. Payload gathered so far is discarded when a command block follows
        ' the first block. The running byte count is published to the shared fileRecvInfo for
        ' progress queries.
        Dim resData As New List(Of Byte)()

        'recvBufferを準備する
        Dim comHeader As Byte() = New Byte(LEN_COM_HEADER - 1) {}
        Dim dataBuffer As Byte() = New Byte(LEN_MAX_COM_BYTE - 1) {}

        '読み込んだ数をカウントする変数
        Dim totalLength As Integer = 0
        '読み込み回数をカウントする変数
        Dim recvCount As Integer = 0
        Dim restList As New List(Of Byte)()

        Dim recvSize As Integer = 0
        ' Resetting the shared count to 0 before the first block lets a progress reader see the
        ' new transfer start from zero rather than from the previous total.
        fileRecvInfo.recvSize = recvSize

        Do
            ' １block分読込む
            serialPort.receiveDataBinary(comHeader, LEN_COM_HEADER, recvCount)
            '受信データのチェック
            checkComHeader(comHeader, isLittleEndian)

            Dim transType As Byte = getTransTypeFromComHeader(comHeader, isLittleEndian)
            Dim transStatus As Byte = getTransStatusFromComHeader(comHeader, isLittleEndian)
            Dim transLength As Short = getTransLengthFromComHeader(comHeader, isLittleEndian)

            'com_headerを除き受信する
            serialPort.receiveDataBinary2(dataBuffer, transLength, recvCount)

            ' A command-type block arriving after the first block discards everything gathered so
            ' far, so the returned array then starts with that block's payload. recvSize is not
            ' reduced here, so the published count still includes the discarded bytes.
            If transType <> TRANS_TYPE_DATA AndAlso recvCount > 0 Then
                common.modUtil.pbLogWriter.writeWarning("recv_s4ct72c() clear. transtype:" & transType & " recvCount:" & recvCount)
                restList.Clear()
            End If

            'データ受信
            For i As Integer = 0 To transLength - 1
                restList.Add(dataBuffer(i))
            Next
            ' The count is published from the second block on, so during the first block the
            ' shared value stays 0. For blocks of 508, 508 and 100 bytes, it publishes 1016 after
            ' the second block and 1116 after the third.
            recvSize += transLength
            If recvCount > 0 Then
                fileRecvInfo.recvSize = recvSize
            End If

            doAfterOneRecvHandlerCallBack(comHeader, dataBuffer, isLittleEndian)

            ' recvBufferの1個目が開始フラグでない場合、例外(説明が入る+終了)
            If recvCount = 0 AndAlso transStatus <> TRANS_STATUS_START AndAlso transStatus <> TRANS_STATUS_ONE_PASS Then
                Throw New ApplicationException("recv error : first transStatus =>" + CStr(transStatus))
            End If

            If transStatus = TRANS_STATUS_ONE_PASS OrElse transStatus = TRANS_STATUS_END Then
                Exit Do
            End If

            recvCount += 1
        Loop
        ' This final publish covers one-pass replies, where the loop never wrote the count. It is
        ' skipped when an exception leaves the loop, which keeps the last published value.
        fileRecvInfo.recvSize = recvSize
        Return restList.ToArray()
    End Function

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     Comヘッダー部の型チェック
    ''' </summary>
    ''' <param name="comHeader">受信バイナリデータ</param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <remarks></remarks>
    ''' ----------------------------------------------------------------------
    Private Sub checkComHeader(ByVal comHeader As Byte(), ByVal isLittleEndian As Boolean)
        ' Rejects a header whose high nibble is neither command (&H00) nor data (&H10), whose
        ' status nibble exceeds 3, or whose length lies outside 1..508. A length of 0, or a length
        ' field that decodes to a negative Short, fails the last rule.
        Dim transType As Byte = getTransTypeFromComHeader(comHeader, isLittleEndian)
        Dim transId As Byte = getTransIdFromComHeader(comHeader, isLittleEndian)
        Dim transStatus As Byte = getTransStatusFromComHeader(comHeader, isLittleEndian)
        Dim transLength As Short = getTransLengthFromComHeader(comHeader, isLittleEndian)

        If Not (transType = TRANS_TYPE_COMMAND OrElse transType = TRANS_TYPE_DATA) Then
            Throw New ApplicationException("checkComHeader error : transType =>" + CStr(transType))
        End If

        ' Status values 0..3 cover HAS_NEXT, START, END and ONE_PASS, while the low nibble itself
        ' can hold up to 15.
        If Not (0 <= transStatus AndAlso transStatus <= 3) Then
            Throw New ApplicationException("checkComHeader error : transStatus =>" + CStr(transStatus))
        End If

        ' Example: header bytes &H13 &H00 &H01 &HFC read in little-endian order give 0xFC01, a
        ' negative Short, and throw. The same bytes in big-endian order give 0x01FC = 508 and
        ' pass.
        If Not (0 < transLength AndAlso transLength <= LEN_MAX_COM_DATA) Then
            Throw New ApplicationException("checkComHeader error : transLength =>" + CStr(transLength))
        End If

        'transIdの内容は未定
    End Sub

    ''' <summary>
    ''' com_header配列からtransTypeを読み込みます。
    ''' </summary>
    ''' <param name="comHeader"></param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns></returns>
    Private Function getTransTypeFromComHeader(ByVal comHeader As Byte(), ByVal isLittleEndian As Boolean) As Byte
        ' The high nibble holds transType and the low nibble transStatus; isLittleEndian has no
        ' effect on single-byte fields.
        Dim _transType As Byte = CByte(comHeader(0) And &HF0)
        Return _transType
    End Function

    ''' <summary>
    ''' com_header配列からtransStatusを読み込みます。
    ''' </summary>
    ''' <param name="comHeader"></param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns></returns>
    Private Function getTransStatusFromComHeader(ByVal comHeader As Byte(), ByVal isLittleEndian As Boolean) As Byte
        Dim _transStatus As Byte = CByte(comHeader(0) And &HF)
        Return _transStatus
    End Function

    ''' <summary>
    ''' com_header配列からtransIdを読み込みます。
    ''' </summary>
    ''' <param name="comHeader"></param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns></returns>
    Private Function getTransIdFromComHeader(ByVal comHeader As Byte(), ByVal isLittleEndian As Boolean) As Byte
        Dim _transId As Byte = comHeader(1)
        Return _transId
    End Function

    ''' <summary>
    ''' com_header配列からtransLengthを読み込みます。<BR></BR>
    ''' </summary>
    ''' <param name="comheader"></param>
    ''' <param name="isLittleEndian">バイナリデータがLittleEndianならtrueを指定する</param>
    ''' <returns></returns>
    Private Function getTransLengthFromComHeader(comheader() As Byte, isLittleEndian As Boolean) As Short
        ' Bytes 2 and 3 are copied into their own array so getShortFromBytes can decode them from
        ' index 0 in the given byte order.
        Dim byteArray As Byte() = New Byte() {comheader(2), comheader(3)}
        Dim retLength As Short = common.modBinaryUtil.getShortFromBytes(byteArray, 0, isLittleEndian)

        Return retLength
    End Function

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     input bufferが持っているデータのbyte数を返します
    ''' </summary>
    ''' <returns>
    '''     input bufferが持っているデータのbyte数
    ''' </returns>
    ''' ----------------------------------------------------------------------
    Public Function getBytesToRead() As Integer
        ' Reads the shared port's input buffer count directly without taking the lock, so it can
        ' be called while another thread is inside a transfer.
        Return serialPort.getBytesToRead()
    End Function


    ''' <summary>
    ''' FW受信中の受信済みサイズを取得する
    ''' </summary>
    ''' <returns>受信済みサイズ</returns>
    ''' <remarks></remarks>
    Public Function getFileRecvRecvSize() As Integer
        ' Read without the lock, so another thread can poll progress while recv_s4ct72c holds it;
        ' the value is the last one that method published or a setter stored.
        Return fileRecvInfo.recvSize
    End Function

    ''' <summary>
    ''' FW受信中の受信要求サイズを取得する
    ''' </summary>
    ''' <returns>受信要求サイズ</returns>
    ''' <remarks></remarks>
    Public Function getFileRecvTotalSize() As Integer
        ' The transfer methods here do not touch totalSize; it holds whatever setFileRecvTotalSize
        ' last stored.
        Return fileRecvInfo.totalSize
    End Function

    ''' <summary>
    ''' FW受信中の受信済みサイズを設定する
    ''' </summary>
    ''' <param name="size">受信済みサイズ</param>
    ''' <remarks></remarks>
    Public Sub setFileRecvRecvSize(size As Integer)
        ' A value set here is overwritten with 0 as soon as the next recv_s4ct72c starts.
        fileRecvInfo.recvSize = size
    End Sub

    ''' <summary>
    ''' FW受信中の受信要求サイズを設定する
    ''' </summary>
    ''' <param name="size">受信要求サイズ</param>
    ''' <remarks></remarks>
    Public Sub setFileRecvTotalSize(size As Integer)
        fileRecvInfo.totalSize = size
    End Sub

#End Region

#Region "内部クラス"
    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     熔着機とのシリアル通信を担うクラス。
    '''     このクラスでバイト毎の送受信を隠蔽する。
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Private Class clsSerialPort

#Region "定数"
        ''' <summary>retry回数（com）</summary>
        Private Const COM_RETRY_COUNT As Integer = 1
        ''' <summary>retry回数（recv）</summary>
        Private Const RECV_RETRY_COUNT As Integer = 5
        ''' <summary>入力バッファクリアタイムアウト[msec]</summary>
        Private Const CLEAR_READ_BUFFER_TIMEOUT As Integer = 200

#End Region

#Region "排他制御用syncObject"
        ''' <summary>
        ''' Guards only the creation of the singleton. It is a separate object from the outer
        ''' class's syncObject that serializes transfers, and inside the nested class this name
        ''' hides that one.
        ''' </summary>
        Private Shared ReadOnly syncObject As New Object
#End Region

#Region "シングルトンインスタンス"
        Private Shared _singleton As clsSerialPort = Nothing

        ''' <summary>
        ''' Creates the wrapper on the first call under the lock; the handler argument matters only
        ''' on that first call.
        ''' </summary>
        Protected Friend Shared Function getInstance(Optional handler As SerialDataReceivedEventHandler = Nothing) As clsSerialPort
            SyncLock syncObject
                If _singleton Is Nothing Then
                    _singleton = New clsSerialPort(handler)
                End If
            End SyncLock
            Return _singleton
        End Function
#End Region

#Region "フィールド"
        ''' <summary>デバッグメッセージが出力されたときに呼び出されるデリゲート関数</summary>
        Private debugMsgHandlerCallBack As DebugMsgHandler = Nothing
        ''' <summary>comダンプを出力するデリゲート関数</summary>
        Private comDumpHandlerCallBack As ComDumpHandler = Nothing
        ''' <summary>シリアルポートオブジェクト</summary>
        Private sp As New SerialPort
#End Region

#Region "Timeoutプロパティ"
        ''' <summary>
        ''' Reads and writes the live SerialPort timeouts. open overwrites them with the settings
        ''' values, so a value set before open does not survive it.
        ''' </summary>
        Public Overridable Property readTimeout() As Integer
            Get
                Return sp.ReadTimeout
            End Get
            Set(ByVal value As Integer)
                sp.ReadTimeout = value
            End Set
        End Property

        Public Overridable Property writeTimeout() As Integer
            Get
                Return sp.WriteTimeout
            End Get
            Set(ByVal value As Integer)
                sp.WriteTimeout = value
            End Set
        End Property
#End Region

#Region "コンストラクタ"

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     コンストラクタ。
        ''' </summary>
        ''' <param name="handler">データ受信時に呼ばれるイベントハンドラ</param>
        ''' ----------------------------------------------------------------------
        Private Sub New(Optional handler As SerialDataReceivedEventHandler = Nothing)
            ' A ReceivedBytesThreshold of 1 makes the DataReceived event fire as soon as any byte
            ' is in the input buffer.
            If handler IsNot Nothing Then
                AddHandler sp.DataReceived, handler
                sp.ReceivedBytesThreshold = 1
            End If
        End Sub

#End Region

#Region "シリアルポート開閉/開始確認"

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     シリアルポートを開きます。
        ''' </summary>
        ''' <param name="spSetting">シリアルポートの設定</param>
        ''' ----------------------------------------------------------------------
        Public Overridable Sub open(ByVal spSetting As structSerialPortSettings)
            Dim counter As Integer = 0
            ' Port parameters are assigned only while the port is closed, because SerialPort
            ' refuses changes to some of them, such as PortName, on an open port. On an already
            ' open port only the timeouts below are reapplied.
            If sp.IsOpen = False Then
                sp.PortName = spSetting.portName
                sp.BaudRate = spSetting.baudRate
                sp.Parity = spSetting.parity
                sp.DataBits = spSetting.dataBits
                sp.StopBits = spSetting.stopBits
                ' discardNull can only switch DiscardNull on; a false setting leaves whatever
                ' value the port already had.
                If spSetting.discardNull Then sp.DiscardNull = True
                sp.DtrEnable = spSetting.dtrEnable
                sp.Handshake = spSetting.handshake
                sp.RtsEnable = spSetting.rtsEnable
                sp.ReadBufferSize = spSetting.readBufferSize
                sp.WriteBufferSize = spSetting.writeBufferSize
            End If

            ' Retries Open and the timeout assignments at once, with no delay, until an attempt
            ' succeeds or counter exceeds SERIAL_OPEN_RETRY_COUNT, and then rethrows the last
            ' exception. Each failure is reported through the debug callback with its attempt
            ' number, starting at 0.
            Do
                Try
                    If sp.IsOpen = False Then
                        'Openの前にReadTimeout,WriteTimeoutを設定しておく（最大1秒留まる問題の対応）
                        sp.ReadTimeout = 500
                        sp.WriteTimeout = 500

                        'Open
                        sp.Open()
                    End If

                    'timeoutの設定はopen直後にしないと効かない事がある
                    sp.ReadTimeout = spSetting.readTimeout
                    sp.WriteTimeout = spSetting.writeTimeout
                Catch ex As Exception
                    doDebugMsgHandlerCallBack("シリアルポートエラー：" + CStr(counter) + "回目")
                    counter += 1
                    If counter > SERIAL_OPEN_RETRY_COUNT Then
                        doDebugMsgHandlerCallBack("シリアルポートエラー：" + CStr(counter) + "回目なので、throwします。")
                        Throw
                    End If
                    Continue Do
                End Try
                Exit Do
            Loop
        End Sub

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     シリアルポートの状態を返します。
        ''' </summary>
        ''' <returns>True : PortOpen, False： PortClose</returns>
        ''' ----------------------------------------------------------------------
        Public Overridable Function isOpen() As Boolean
            Return sp.IsOpen
        End Function

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     シリアルポートを閉じます。
        ''' </summary>
        ''' ----------------------------------------------------------------------
        Public Overridable Sub close()
            ' Close is followed by a sleep of SERIAL_CLOSE_SLEEP_TIME milliseconds before
            ' returning. Any exception from Close is swallowed, so callers can only learn whether
            ' the port closed by checking isOpen.
            Try
                If sp.IsOpen Then
                    sp.Close()
                    '完了前に終了してしまう問題が発生したため
                    System.Threading.Thread.Sleep(SERIAL_CLOSE_SLEEP_TIME)
                End If
            Catch ex As Exception
                '例外はそのまま握りつぶす
            End Try
            Try
            Catch ex As Exception
                '例外はそのまま握りつぶす
            End Try
        End Sub

#End Region

#Region "デバッグメッセージ設定/解除"
        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     デバッグメッセージが出力されたときに、呼び出されるデリゲート関数を設定します。
        ''' </summary>
        ''' <param name="handler">呼び出すデリゲート関数</param>
        ''' ----------------------------------------------------------------------
        Public Sub setDebugMsgHandlerCallBack(ByVal handler As DebugMsgHandler)
            Me.debugMsgHandlerCallBack = handler
        End Sub

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     デバッグメッセージ出力時に呼び出されるデリゲート関数を呼び出します。
        ''' </summary>
        ''' ----------------------------------------------------------------------
        Public Sub doDebugMsgHandlerCallBack(ByVal msg As String)
            'コールバックが登録されていないときはなにもしない
            If Me.debugMsgHandlerCallBack Is Nothing Then
                Exit Sub
            End If

            Me.debugMsgHandlerCallBack.Invoke(msg)

        End Sub
#End Region

#Region "受信・送信"
        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     データの終端まで受信します。
        ''' </summary>
        ''' <returns>受信データ</returns>
        ''' <remarks>
        ''' AckTimeout発生前は受信終端時該当MethodでTimeoutExceptionは発生しない。
        ''' </remarks>
        ''' ----------------------------------------------------------------------
        Public Function receiveData() As Byte()
            ' Collects bytes until a read times out and treats that timeout as the end of the
            ' data, not as an error. With COM_RETRY_COUNT at 1, the first TimeoutException from a
            ' single-byte read ends the loop. When nothing arrives within the read timeout, it
            ' returns an empty array and produces no dump.
            Dim bytes As New List(Of Byte)()

            Do
                Try
                    bytes.Add(readByteWithTimeoutRetry())
                Catch ex As TimeoutException
                    '【重要】
                    '読み終わっただけなので、例外は正常
                    doDebugMsgHandlerCallBack("receiveData(): タイムアウトを受信したので、whileを抜けます")
                    Exit Do
                End Try
            Loop

            doComDumpHandlerCallBack(bytes.ToArray(), False)

            Return bytes.ToArray()
        End Function

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     データをバイト単位で受信します。<BR></BR>
        '''     引数で指定されたバイト数分のバイト配列を返します。
        ''' </summary>
        ''' <param name="buffer">受信データの格納されるバイト配列</param>
        ''' <param name="len">受信データ数[byte]</param>
        ''' <remarks>
        ''' AckTimeout発生前は受信終端時該当MethodでTimeoutExceptionは発生しない。
        ''' </remarks>
        ''' ----------------------------------------------------------------------
        Public Sub receiveDataBinary(ByRef buffer As Byte(), Optional ByVal len As Integer = -1, Optional recvCount As Integer = -1)
            ' Fills buffer from index 0 one byte at a time: len -1 means fill the whole buffer,
            ' otherwise exactly len bytes are read. For a 4-byte header, the end index is 3 and
            ' four reads are made. A timeout on any byte throws and leaves the buffer partly
            ' filled.
            Dim counter As Integer = 0

            'lenが指定された場合は、-1してend位置とする
            'lenが指定されていない場合は、bufferの為のend位置とする
            Dim [end] As Integer = If(len <> -1, len - 1, buffer.Length - 1)

            For i As Integer = 0 To [end]
                buffer(i) = readByteWithTimeoutRetry()
            Next

            ' Dumps only the bytes just read (end index + 1), not the rest of a larger reused
            ' buffer.
            doComDumpHandlerCallBack(buffer, False, [end] + 1, recvCount)
        End Sub

        ''' <summary>
        ''' Reads len bytes into buffer from index 0 using bulk Read calls that may each return
        ''' fewer bytes than asked. With len 508, a read of 300 moves pos to 300 and remain to 208;
        ''' a read returning 208 then leaves remain no greater than readByte, which ends the loop. A
        ''' read timeout rethrows at once, because counter reaches COM_RETRY_COUNT (1) on the first
        ''' timeout.
        ''' </summary>
        Public Sub receiveDataBinary2(ByRef buffer As Byte(), ByVal len As Integer, recvCount As Integer)
            Dim counter As Integer = 0

            Dim pos As Integer = 0
            Dim remain As Integer = len

            Dim retry As Integer = 0
            Dim readByte As Integer = 0
            While True
                Try
                    ' pos and remain persist across a caught timeout, so a repeated read continues
                    ' where the last one stopped.
                    readByte = sp.Read(buffer, pos, remain)
                    If remain > readByte Then
                        pos += readByte
                        remain -= readByte
                        If readByte = 0 Then retry += 1 Else retry = 0
                        ' Five reads in a row that return no bytes end the receive. Partial reads
                        ' that deliver data only advance pos and read again for the rest.
                        If retry >= RECV_RETRY_COUNT Then
                            Throw New ApplicationException("recv error : retry => " + CStr(retry))
                        End If
                        Continue While
                    End If
                Catch ex As TimeoutException
                    counter += 1
                    doDebugMsgHandlerCallBack("readByteWithTimeoutRetry2(): タイムアウト：" + CStr(counter) + "回目")
                    If counter >= COM_RETRY_COUNT Then
                        doDebugMsgHandlerCallBack("readByteWithTimeoutRetry2(): タイムアウト：" + CStr(counter) + "回目なので、throwします。")
                        Throw
                    End If
                    Continue While
                End Try
                Exit While
            End While
            ' Dumps len bytes from index 0, which leaves out stale data still sitting in the
            ' shared 512-byte buffer.
            doComDumpHandlerCallBack(buffer, False, len, recvCount)
        End Sub

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     データを送信します
        ''' </summary>
        ''' <param name="byteSendData">送信データ</param>
        ''' <param name="len">送信バイト数</param>
        ''' ----------------------------------------------------------------------
        Public Overridable Sub sendData(ByVal byteSendData As Byte(), Optional ByVal len As Integer = -1, Optional sendCount As Integer = -1)
            ' Discards unread input before every write, so the next receive starts only with bytes
            ' that arrive after this frame, and anything the splicer sent earlier is lost. len -1
            ' writes the whole array. There is no timeout retry here, so a write timeout from
            ' SerialPort.Write reaches the caller.
            Dim counter As Integer = 0
            Dim len_tmp As Integer = If((len <> -1), len, byteSendData.Length)
            sp.DiscardInBuffer()

            sp.Write(byteSendData, 0, len_tmp)
            ' Dumps the whole array with sendCount as the block number, even when len limited the
            ' write.
            doComDumpHandlerCallBack(byteSendData, True, -1, sendCount)
        End Sub
#End Region

#Region "タイムアウト付き受信関数"
        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     タイムアウトが発生した時にretryをセンシティブに行う
        ''' </summary>
        ''' <returns>受信バイト</returns>
        ''' ----------------------------------------------------------------------
        Protected Overridable Function readByteWithTimeoutRetry() As Byte
            ' Reads a single byte into a scratch array and returns its first element. The loop
            ' allows COM_RETRY_COUNT timeouts; with the value 1, the first timeout is reported and
            ' rethrown, which is what lets receiveData treat a timeout as the end of the data.
            Dim counter As Integer = 0
            Dim readByte As Byte() = New Byte(1) {}
            Do
                Try
                    sp.Read(readByte, 0, 1)
                Catch ex As TimeoutException
                    counter += 1
                    doDebugMsgHandlerCallBack("readByteWithTimeoutRetry(): タイムアウト：" + CStr(counter) + "回目")
                    If counter >= COM_RETRY_COUNT Then
                        doDebugMsgHandlerCallBack("readByteWithTimeoutRetry(): タイムアウト：" + CStr(counter) + "回目なので、throwします。")
                        Throw
                    End If
                    Continue Do
                End Try
                Exit Do
            Loop

            Return readByte(0)
        End Function
#End Region

#Region "タイムアウト付き送信関数"
        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     タイムアウトが発生した時にretryをセンシティブに行う
        ''' </summary>
        ''' <param name="b">1byteデータ</param>
        ''' ----------------------------------------------------------------------
        Private Sub writeByteWithTimeoutRetry(ByVal b As Byte)
            ' Writes one byte with the same timeout pattern as the read: with COM_RETRY_COUNT at
            ' 1, the first write timeout is reported through the debug callback and rethrown.
            Dim counter As Integer = 0
            Dim writeBytes As Byte() = New Byte(1) {}
            writeBytes(0) = b
            Do
                Try
                    sp.Write(writeBytes, 0, 1)
                Catch ex As TimeoutException
                    counter += 1
                    doDebugMsgHandlerCallBack("writeByteWithTimeoutRetry(): タイムアウト：" + CStr(counter) + "回目")
                    If counter >= COM_RETRY_COUNT Then
                        doDebugMsgHandlerCallBack("writeByteWithTimeoutRetry(): タイムアウト：" + CStr(counter) + "回目なので、throwします。")
                        Throw
                    End If
                    Continue Do
                End Try
                Exit Do
            Loop
        End Sub
#End Region

#Region "input bufferが持っているデータのbyte数を返す"

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     input bufferが持っているデータのbyte数を返します。
        ''' </summary>
        ''' <returns>
        '''     input bufferが持っているデータのbyte数
        ''' </returns>
        ''' ----------------------------------------------------------------------
        Public Function getBytesToRead() As Integer
            Return sp.BytesToRead
        End Function

#End Region

#Region "comダンプ出力/ハンドラ呼び出し"

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     ダンプデータを出力するデリゲート関数を設定します。
        ''' </summary>
        ''' <param name="handler">ダンプデータを出力先に書き込むデリゲート関数</param>
        ''' ----------------------------------------------------------------------
        Public Sub setComDumpHandlerCallBack(ByVal handler As ComDumpHandler)
            Me.comDumpHandlerCallBack = handler
        End Sub

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     ダンプデータを出力先に出力するデリゲート関数を呼び出します。
        ''' </summary>
        ''' ----------------------------------------------------------------------
        Protected Sub doComDumpHandlerCallBack(ByVal byteData As Byte(), ByVal isSend As Boolean, Optional ByVal length As Integer = -1, Optional comCount As Integer = -1)
            'コールバックが登録されていないときはなにもしない
            If Me.comDumpHandlerCallBack Is Nothing OrElse byteData.Length = 0 Then
                ' Nothing is dumped for an empty array, which is why receiveData stays silent when
                ' no bytes arrived.
                Exit Sub
            End If

            Dim dumpString As String = ""

            ' length -1 means dump the whole array; callers pass an explicit length when the array
            ' is a reused buffer.
            If length = -1 Then
                length = byteData.Length
            End If

            ' comCount selects the level of detail. Block numbers up to OUTPUT_DUMP_LOG_COUNT get
            ' a full hex dump. Numbers above that, up to 10, get a one-line summary with only the
            ' byte count and buffer levels. Later blocks are not dumped at all.
            If comCount <= OUTPUT_DUMP_LOG_COUNT Then
                Dim data(length - 1) As Byte
                Array.Copy(byteData, data, length)
                ' createDumpData reads straight from byteData using length, so its rows cover
                ' exactly length bytes from index 0.
                dumpString = Me.createDumpHeader(isSend, length) & Me.createDumpData(byteData, length)
            ElseIf comCount <= 10 Then
                dumpString = Me.createOmissionString(isSend, length)
            Else
                Exit Sub
            End If

            ' The handler is invoked synchronously on the thread doing the read or write, so a
            ' slow dump handler delays the transfer itself.
            Me.comDumpHandlerCallBack.Invoke(dumpString)
        End Sub

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     ダンプデータのヘッダー部分を返します。
        ''' </summary>
        ''' <param name="isSend">送信データならtrue,受信データならfalse</param>
        ''' <param name="length">出力バイト数</param>
        ''' ----------------------------------------------------------------------
        Private Function createDumpHeader(ByVal isSend As Boolean, ByVal length As Integer) As String
            ' Builds the header line: timestamp, direction tag, byte count padded to 3 digits, and
            ' the port's current read and write buffer fill against their sizes, followed by the
            ' column ruler for 16 bytes per row.
            Dim header As String = ""
            header = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")

            If isSend Then
                header += " [SEND]    "
            Else
                header += " [RECEIVE] "
            End If

            header = header & "( " & length.ToString.PadLeft(3) & " Bytes )"

            ' Buffer levels are sampled when the dump is built, after the write or read, so Read
            ' buf shows bytes still waiting beyond this block.
            header = header & " [Read buf : " & sp.BytesToRead.ToString.PadLeft(7) & "/" & sp.ReadBufferSize.ToString.PadLeft(7) & "] " &
                              "[Write buf : " & sp.BytesToWrite.ToString.PadLeft(7) & "/" & sp.WriteBufferSize.ToString.PadLeft(7) & "]" & vbCrLf
            header = header + "         | 00 01 02 03 04 05 06 07 08 09 0A 0B 0C 0D 0E 0F | 0123456789ABCDEF" & vbCrLf
            header = header + "---------+-------------------------------------------------+-----------------" & vbCrLf

            Return header
        End Function

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     ダンプデータの本体部分を返します。
        ''' </summary>
        ''' <param name="byteData">出力するバイト配列</param>
        ''' <param name="length">出力バイト数</param>
        ''' ----------------------------------------------------------------------
        Private Function createDumpData(ByVal byteData As Byte(), ByVal length As Integer) As String

            Dim sb As New Text.StringBuilder()

            Dim address As Integer = 0
            Dim hexString As String = ""
            Dim ascString As String = ""
            Dim byteArray As Byte()
            ' Prints 16 bytes per row: maxLow counts full rows and maxHigh the leftover bytes. For
            ' length 20, the rows are 00000000 with 16 bytes and 00000010 with 4 bytes. The short
            ' row's hex text is padded to 47 characters so its ASCII column lines up with full
            ' rows. When length is a multiple of 16, the last pass copies no bytes and prints an
            ' address row with blank columns.
            Dim maxLow As Integer = length \ 16
            Dim maxHigh As Integer = length Mod 16

            For high As Integer = 0 To maxLow
                address = high * 16

                If high <> maxLow Then
                    byteArray = New Byte(15) {}
                    Array.ConstrainedCopy(byteData, high * 16, byteArray, 0, 16)

                    hexString = common.modBinaryUtil.convByteToHexStr(byteArray)
                Else
                    byteArray = New Byte(maxHigh - 1) {}
                    Array.ConstrainedCopy(byteData, high * 16, byteArray, 0, maxHigh)

                    hexString = common.modBinaryUtil.convByteToHexStr(byteArray).PadRight(47, " "c)

                End If

                ' ASCII decoding turns bytes above &H7F into '?', and only CR, LF, tab and NUL are
                ' replaced with '.', so other control characters reach the output unchanged.
                ascString = System.Text.Encoding.ASCII.GetString(byteArray)

                'テキストコードに使用されていない制御コードを.に変換します。
                ascString = ascString.Replace(vbCr, ".").Replace(vbLf, ".").Replace(vbTab, ".").Replace(vbNullChar, ".")
                ' The address is the row's byte offset in hex, left-padded to 8 digits.
                sb.Append(Hex(address).PadLeft(8, "0"c) & " | " & hexString & " | " & ascString & vbCrLf)
            Next
            Return sb.ToString()
        End Function

        ''' ----------------------------------------------------------------------
        ''' <summary>
        '''     省略に関する文書列を返します
        ''' </summary>
        ''' <param name="isSend">送信データならtrue,受信データならfalse</param>
        ''' <param name="length">出力バイト数</param>
        ''' ----------------------------------------------------------------------
        Private Function createOmissionString(ByVal isSend As Boolean, ByVal length As Integer) As String
            ' Builds the same first line as createDumpHeader, without the column ruler or hex
            ' rows, for blocks whose dump is shortened.
            Dim header As String = ""
            header = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")

            If isSend Then
                header += " [SEND]    "
            Else
                header += " [RECEIVE] "
            End If

            header = header & "( " & length.ToString.PadLeft(3) & " Bytes )"

            header = header & " [Read buf : " & sp.BytesToRead.ToString.PadLeft(7) & "/" & sp.ReadBufferSize.ToString.PadLeft(7) & "] " &
                              "[Write buf : " & sp.BytesToWrite.ToString.PadLeft(7) & "/" & sp.WriteBufferSize.ToString.PadLeft(7) & "]"

            Return header

        End Function


#End Region

    End Class

    ''' ----------------------------------------------------------------------
    ''' <summary>
    '''     ファイル受信時に状態を保持するクラス。
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Public Class clsFileRecvInfo
#Region "シングルトンインスタンス"
        ''' <summary>
        ''' Created on the first getInstance call. Every outer instance shares this object, so sizes
        ''' set through one instance are visible through all of them.
        ''' </summary>
        Private Shared _singleton As clsFileRecvInfo = Nothing
        Protected Friend Shared Function getInstance() As clsFileRecvInfo
            If _singleton Is Nothing Then
                _singleton = New clsFileRecvInfo()
            End If
            Return _singleton
        End Function
#End Region
        ''' <summary>
        ''' _total_size changes only through totalSize, while recv_s4ct72c writes only _recv_size.
        ''' </summary>
        Private _total_size As Integer = 0
        Private _recv_size As Integer = 0

        ''' <summary>
        ''' 受信合計サイズを設定する。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property totalSize() As Integer
            Get
                Return _total_size
            End Get
            Set(ByVal size As Integer)
                _total_size = size
            End Set
        End Property

        ''' <summary>
        ''' 受信済みサイズを設定する。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property recvSize() As Integer
            Get
                Return _recv_size
            End Get
            Set(ByVal size As Integer)
                _recv_size = size
            End Set
        End Property
    End Class

#End Region

#Region "定数"

    ''' <summary>シリアルポート設定の型定義</summary>
    Public Structure structSerialPortSettings
        ''' <summary>ポート名</summary>
        Public portName As String
        ''' <summary>ボーレート</summary>
        Public baudRate As Integer
        ''' <summary>パリティチェック方式</summary>
        Public parity As Parity
        ''' <summary>データビット数</summary>
        Public dataBits As Integer
        ''' <summary>ストップビット数</summary>
        Public stopBits As StopBits
        ''' <summary>Null文字を破棄するか否か</summary>
        Public discardNull As Boolean
        ''' <summary>DTRを自動的にONとするか否か</summary>
        Public dtrEnable As Boolean
        ''' <summary>フロー制御方式</summary>
        Public handshake As Handshake
        ''' <summary>Readのタイムアウト時間</summary>
        Public readTimeout As Integer
        ''' <summary>Writeのタイムアウト時間</summary>
        Public writeTimeout As Integer
        ''' <summary>RTSを自動的にONとするか否か</summary>
        Public rtsEnable As Boolean
        ''' <summary>Read用バッファのサイズ</summary>
        Public readBufferSize As Integer
        ''' <summary>Write用バッファのサイズ</summary>
        Public writeBufferSize As Integer
        ''' <summary>isLittleEndianフラグ</summary>
        Public isLittleEndian As Boolean
        ''' <summary>send間隔[msec]</summary>
        Public sendInterval As Integer

    End Structure

    ''' <summary>com直後に呼び出されるデリゲート型</summary>
    Public Delegate Sub AfterOneSendHandler(
        ByVal transType As Byte, ByVal transStatus As Byte, ByVal transId As Byte, ByVal transLength As Short,
        ByVal dataBytes As Byte())

    ''' <summary>com直後に呼び出されるデリゲート型</summary>
    Public Delegate Sub AfterOneRecvHandler(
        ByVal transType As Byte, ByVal transStatus As Byte, ByVal transId As Byte, ByVal transLength As Short,
        ByVal dataBytes As Byte())

    ''' <summary>comdump出力するハンドラの型定義（引数=出力内容）。</summary>
    Public Delegate Sub ComDumpHandler(ByVal msg As String)

    ''' <summary>デバッグメッセージを出力するハンドラの型定義（引数=出力内容）。</summary>
    Public Delegate Sub DebugMsgHandler(ByVal msg As String)

#End Region

#Region "フィールド"
    ''' <summary>排他制御用オブジェクト</summary>
    Private Shared ReadOnly syncObject As New Object
#End Region

End Class
