' Stand-in for PEAK's PCAN-Basic wrapper, its driver and the CAN adapters (PCANBasic.dll and
' the hardware cannot be had here). Only the members Form1 calls, written from those calls.
' The adapters present are the handles listed, in hex and comma-separated, in the
' environment variable PCAN_CHANNELS (default 51: one USB adapter). Frames written to an
' open channel go to the sensor on the bus (Sensor.vb); its replies come back through the
' acceptance filter into the channel's receive queue.

Namespace Peak.Can.Basic

    Public Enum TPCANStatus As UInt32
        PCAN_ERROR_OK = &H0
        PCAN_ERROR_QRCVEMPTY = &H1
        PCAN_ERROR_ILLHW = &H2
        PCAN_ERROR_INITIALIZE = &H4
        PCAN_ERROR_ILLPARAMTYPE = &H8
    End Enum

    ' A device's value is the high nibble of its channel handles.
    Public Enum TPCANDevice As Byte
        PCAN_PCI = 4
        PCAN_USB = 5
        PCAN_PCC = 6
    End Enum

    Public Enum TPCANBaudrate As UInt16
        PCAN_BAUD_250K = 250
    End Enum

    Public Enum TPCANType As Byte
        PCAN_TYPE_ISA = 1
    End Enum

    Public Enum TPCANParameter As Byte
        PCAN_CHANNEL_CONDITION = 1
        PCAN_MESSAGE_FILTER = 2
        PCAN_RECEIVE_EVENT = 3
        PCAN_BUSOFF_AUTORESET = 4
    End Enum

    Public Enum TPCANMode As Byte
        PCAN_MODE_EXTENDED = 1
    End Enum

    <Flags>
    Public Enum TPCANMessageType As Byte
        PCAN_MESSAGE_RTR = 1
        PCAN_MESSAGE_EXTENDED = 2
    End Enum

    Public Structure TPCANMsg
        Public ID As UInt32
        Public MSGTYPE As TPCANMessageType
        Public LEN As Byte
        Public DATA As Byte()
    End Structure

    Public Structure TPCANTimestamp
        ' Milliseconds since the driver was loaded, when the frame was received.
        Public millis As UInt32
    End Structure

    ''' <summary>An initialized channel: its bit rate, receive queue, filter and receive event.</summary>
    Public Class PCANChannel
        Public Baudrate As TPCANBaudrate
        Friend ReadOnly Queue As New Queue(Of KeyValuePair(Of TPCANMsg, TPCANTimestamp))
        Friend FilterFrom As UInt32 = 0
        Friend FilterTo As UInt32 = &H1FFFFFFFUI
        Friend ReceiveEvent As EventWaitHandle
    End Class

    Public NotInheritable Class PCANBasic

        Public Const PCAN_CHANNEL_AVAILABLE As UInt32 = 1

        ''' <summary>The initialized channels by handle.</summary>
        Public Shared ReadOnly OpenChannels As New Dictionary(Of Byte, PCANChannel)

        Private Shared ReadOnly Clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Private Shared Function Present(Channel As Byte) As Boolean
            Dim setting As String = If(Environment.GetEnvironmentVariable("PCAN_CHANNELS"), "51")
            Return setting.Split(","c).Any(Function(s) s.Trim() <> "" AndAlso Convert.ToByte(s.Trim(), 16) = Channel)
        End Function

        Public Shared Function Initialize(Channel As Byte, Btr0Btr1 As TPCANBaudrate, HwType As TPCANType,
                                          IOPort As UInt32, Interrupt As UInt16) As TPCANStatus
            If Not Present(Channel) Then Return TPCANStatus.PCAN_ERROR_ILLHW
            SyncLock OpenChannels
                OpenChannels(Channel) = New PCANChannel With {.Baudrate = Btr0Btr1}
            End SyncLock
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        Public Shared Function Uninitialize(Channel As Byte) As TPCANStatus
            SyncLock OpenChannels
                Return If(OpenChannels.Remove(Channel), TPCANStatus.PCAN_ERROR_OK, TPCANStatus.PCAN_ERROR_INITIALIZE)
            End SyncLock
        End Function

        ''' <summary>Empties the receive queue.</summary>
        Public Shared Function Reset(Channel As Byte) As TPCANStatus
            SyncLock OpenChannels
                If Not OpenChannels.ContainsKey(Channel) Then Return TPCANStatus.PCAN_ERROR_INITIALIZE
                OpenChannels(Channel).Queue.Clear()
            End SyncLock
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        ''' <summary>Takes the oldest received frame.</summary>
        Public Shared Function Read(Channel As Byte, ByRef MessageBuffer As TPCANMsg, ByRef TimestampBuffer As TPCANTimestamp) As TPCANStatus
            SyncLock OpenChannels
                If Not OpenChannels.ContainsKey(Channel) Then Return TPCANStatus.PCAN_ERROR_INITIALIZE
                Dim queue = OpenChannels(Channel).Queue
                If queue.Count = 0 Then Return TPCANStatus.PCAN_ERROR_QRCVEMPTY
                Dim received = queue.Dequeue()
                MessageBuffer = received.Key
                TimestampBuffer = received.Value
            End SyncLock
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        ''' <summary>Sends a frame on the bus, where the sensor takes it.</summary>
        Public Shared Function Write(Channel As Byte, ByRef MessageBuffer As TPCANMsg) As TPCANStatus
            SyncLock OpenChannels
                If Not OpenChannels.ContainsKey(Channel) Then Return TPCANStatus.PCAN_ERROR_INITIALIZE
            End SyncLock
            Sensor.Receive(MessageBuffer)
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        ''' <summary>A frame seen on the bus: queued on every open channel whose filter lets it pass,
        ''' and that channel's receive event is signalled.</summary>
        Friend Shared Sub Deliver(frame As TPCANMsg)
            Dim stamp As New TPCANTimestamp With {.millis = CUInt(Clock.ElapsedMilliseconds And &HFFFFFFFFL)}
            SyncLock OpenChannels
                For Each ch In OpenChannels.Values
                    If frame.ID >= ch.FilterFrom AndAlso frame.ID <= ch.FilterTo Then
                        ch.Queue.Enqueue(New KeyValuePair(Of TPCANMsg, TPCANTimestamp)(frame, stamp))
                        If ch.ReceiveEvent IsNot Nothing Then ch.ReceiveEvent.Set()
                    End If
                Next
            End SyncLock
        End Sub

        Public Shared Function GetValue(Channel As Byte, Parameter As TPCANParameter, ByRef Buffer As UInt32, BufferLength As Long) As TPCANStatus
            If Parameter <> TPCANParameter.PCAN_CHANNEL_CONDITION Then Return TPCANStatus.PCAN_ERROR_ILLPARAMTYPE
            ' 0: no adapter for this handle
            Buffer = If(Present(Channel), PCAN_CHANNEL_AVAILABLE, 0UI)
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        ' The length is a Long so that calls with an Integer or a UInt32 length bind to the
        ' overload of their buffer's type without a narrowing conversion.
        Public Shared Function SetValue(Channel As Byte, Parameter As TPCANParameter, ByRef Buffer As UInt32, BufferLength As Long) As TPCANStatus
            Return SetValue(Channel, Parameter, CULng(Buffer), BufferLength)
        End Function

        ''' <summary>PCAN_MESSAGE_FILTER 0 closes the acceptance filter (any other value opens it
        ''' fully); PCAN_RECEIVE_EVENT takes the handle of the wait handle to signal (0: none).</summary>
        Public Shared Function SetValue(Channel As Byte, Parameter As TPCANParameter, ByRef Buffer As UInt64, BufferLength As Long) As TPCANStatus
            SyncLock OpenChannels
                If Not OpenChannels.ContainsKey(Channel) Then Return TPCANStatus.PCAN_ERROR_INITIALIZE
                Dim ch = OpenChannels(Channel)
                Select Case Parameter
                    Case TPCANParameter.PCAN_MESSAGE_FILTER
                        ch.FilterFrom = If(Buffer = 0, 1UI, 0UI)
                        ch.FilterTo = If(Buffer = 0, 0UI, &H1FFFFFFFUI)
                    Case TPCANParameter.PCAN_RECEIVE_EVENT
                        ch.ReceiveEvent = Nothing
                        If Buffer <> 0 Then
                            ch.ReceiveEvent = New EventWaitHandle(False, EventResetMode.AutoReset)
                            ch.ReceiveEvent.SafeWaitHandle = New Microsoft.Win32.SafeHandles.SafeWaitHandle(New IntPtr(CLng(Buffer)), False)
                        End If
                    Case TPCANParameter.PCAN_BUSOFF_AUTORESET
                    Case Else
                        Return TPCANStatus.PCAN_ERROR_ILLPARAMTYPE
                End Select
            End SyncLock
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        ''' <summary>Lets only extended frames with IDs from FromID to ToID pass.</summary>
        Public Shared Function FilterMessages(Channel As Byte, FromID As UInt32, ToID As UInt32, Mode As TPCANMode) As TPCANStatus
            SyncLock OpenChannels
                If Not OpenChannels.ContainsKey(Channel) Then Return TPCANStatus.PCAN_ERROR_INITIALIZE
                OpenChannels(Channel).FilterFrom = FromID
                OpenChannels(Channel).FilterTo = ToID
            End SyncLock
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

        Public Shared Function GetErrorText(anError As TPCANStatus, Language As UInt16, Buffer As StringBuilder) As TPCANStatus
            Dim text As String
            Select Case anError
                Case TPCANStatus.PCAN_ERROR_OK : text = "No error"
                Case TPCANStatus.PCAN_ERROR_QRCVEMPTY : text = "The receive queue is empty"
                Case TPCANStatus.PCAN_ERROR_ILLHW : text = "The PCAN channel has no hardware: no adapter is connected for it"
                Case TPCANStatus.PCAN_ERROR_INITIALIZE : text = "The PCAN channel is not initialized"
                Case TPCANStatus.PCAN_ERROR_ILLPARAMTYPE : text = "The parameter is not supported"
                Case Else : Return TPCANStatus.PCAN_ERROR_ILLPARAMTYPE
            End Select
            Buffer.Clear().Append(text)
            Return TPCANStatus.PCAN_ERROR_OK
        End Function

    End Class

End Namespace
