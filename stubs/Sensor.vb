' Stand-in for the pressure sensor on the CAN bus (a device that cannot be had here). It
' answers the commands Form1 sends to its node ID, &H400000 Or its serial number, from its
' own state. Settings: SENSOR_SERIAL (default 123456) and SENSOR_PRESSURE, the applied
' pressure in PSI (default 0), read at power-up; tests may set Pressure and FullScaleCounts.

Namespace Peak.Can.Basic

    Public NotInheritable Class Sensor

        Public Const Model As String = "SIM100"
        Public Const CalDate As String = "01/15/2026"
        Public Const FullScale As Integer = 100
        Public Const Units As String = "PSI"
        Public Const ZeroCounts As Integer = 2000
        Public Const Temperature As Integer = 722 ' tenths of a degree F

        Public Shared Serial As Integer
        Public Shared Pressure As Double
        Public Shared FullScaleCounts As Integer
        ''' <summary>Output period in ms; 0 is off.</summary>
        Public Shared OutputPeriod As Integer
        Public Shared MovingAverage As Integer
        Public Shared FrequencyCode As Integer
        Public Shared SavedPeriod, SavedAverage, SavedCode As Integer

        ' Adjustments of Z, S, + and -: reading = zero + offset + (raw - zero) * gain
        Private Shared offset As Double
        Private Shared gain As Double
        Private Shared outputOn As Boolean
        Private Shared readingsSent As Byte
        Private Shared ReadOnly Sync As New Object
        Private Shared ReadOnly OutputTimer As New Threading.Timer(AddressOf PeriodicOutput)

        Shared Sub New()
            RecyclePower()
        End Sub

        ''' <summary>Power-up: settings from the environment, defaults, no adjustments.</summary>
        Public Shared Sub RecyclePower()
            SyncLock Sync
                Serial = CInt(If(Environment.GetEnvironmentVariable("SENSOR_SERIAL"), "123456"))
                Pressure = Double.Parse(If(Environment.GetEnvironmentVariable("SENSOR_PRESSURE"), "0"), Globalization.CultureInfo.InvariantCulture)
                FullScaleCounts = 62000
                OutputPeriod = 0
                MovingAverage = 10
                FrequencyCode = 3
                SavedPeriod = 0
                SavedAverage = 10
                SavedCode = 3
                offset = 0
                gain = 1
                outputOn = False
                readingsSent = 0
                Schedule()
            End SyncLock
        End Sub

        Private Shared ReadOnly Property NodeID As UInt32
            Get
                Return CUInt(&H400000 Or Serial)
            End Get
        End Property

        ''' <summary>The counts for the applied pressure, before the adjustments.</summary>
        Private Shared ReadOnly Property RawCounts As Double
            Get
                Return ZeroCounts + Pressure / FullScale * (FullScaleCounts - ZeroCounts)
            End Get
        End Property

        ''' <summary>The counts the sensor reads now.</summary>
        Private Shared ReadOnly Property Counts As Integer
            Get
                Return CInt(Math.Max(0, Math.Min(65535, Math.Round(ZeroCounts + offset + (RawCounts - ZeroCounts) * gain))))
            End Get
        End Property

        ''' <summary>A frame from the bus; the sensor acts on those addressed to it.</summary>
        Friend Shared Sub Receive(frame As TPCANMsg)
            If frame.ID <> NodeID OrElse frame.LEN = 0 OrElse (frame.MSGTYPE And TPCANMessageType.PCAN_MESSAGE_RTR) <> 0 Then Return
            ' The value follows the command letter, low byte first.
            Dim value As UInt32 = 0
            For i As Integer = Math.Min(frame.LEN - 1, 4) To 1 Step -1
                value = (value << 8) Or frame.DATA(i)
            Next
            Dim readBack As Boolean = (value = &HFFFFFFFFUI)
            SyncLock Sync
                Select Case ChrW(frame.DATA(0))
                    Case "H"c
                        outputOn = False
                        Schedule()
                    Case "E"c
                        outputOn = True
                        Schedule()
                    Case "C"c
                        Dim text As Byte() = Encoding.ASCII.GetBytes(String.Join("*", "", Model, Serial, CalDate, FullScale, Units))
                        For start As Integer = 0 To text.Length - 1 Step 8
                            Reply(text.Skip(start).Take(8).ToArray())
                        Next
                    Case "X"c
                        Reply(New Byte() {AscW("X"c), LowByte(ZeroCounts), HighByte(ZeroCounts),
                                          LowByte(FullScaleCounts), HighByte(FullScaleCounts), 0, 0, 0})
                    Case "D"c
                        SendReading()
                    Case "O"c
                        If readBack Then
                            Reply(New Byte() {AscW("O"c), LowByte(OutputPeriod), HighByte(OutputPeriod)})
                        Else
                            OutputPeriod = CInt(Math.Min(value, 655UI)) * 100
                            Schedule()
                        End If
                    Case "A"c
                        If readBack Then
                            Reply(New Byte() {AscW("A"c), CByte(MovingAverage)})
                        ElseIf value >= 1 AndAlso value <= 100 Then
                            MovingAverage = CInt(value)
                        End If
                    Case "Q"c
                        If readBack Then
                            Reply(New Byte() {AscW("Q"c), CByte(FrequencyCode)})
                        ElseIf value <= 9 Then
                            FrequencyCode = CInt(value)
                        End If
                    Case "W"c
                        SavedPeriod = OutputPeriod
                        SavedAverage = MovingAverage
                        SavedCode = FrequencyCode
                    Case "Z"c
                        If Math.Abs(Pressure) <= FullScale * 0.1 Then
                            offset = -(RawCounts - ZeroCounts) * gain
                            Reply(New Byte() {AscW("P"c)})
                        Else
                            Reply(New Byte() {AscW("Z"c), AscW("?"c)})
                        End If
                    Case "S"c
                        If Math.Abs(Pressure - FullScale) <= FullScale * 0.1 Then
                            gain = (FullScaleCounts - ZeroCounts - offset) / (RawCounts - ZeroCounts)
                            Reply(New Byte() {AscW("P"c)})
                        Else
                            Reply(New Byte() {AscW("S"c), AscW("?"c)})
                        End If
                    Case "+"c
                        offset += 1
                    Case "-"c
                        offset -= 1
                    Case "R"c
                        offset = 0
                        gain = 1
                End Select
            End SyncLock
        End Sub

        ' Counts, temperature and the count of readings sent.
        Private Shared Sub SendReading()
            readingsSent = CByte((readingsSent + 1) Mod 256)
            Dim value As Integer = Counts
            Reply(New Byte() {LowByte(value), HighByte(value), LowByte(Temperature), HighByte(Temperature), readingsSent, 0, 0, 0})
        End Sub

        ' Starts, stops or retimes the periodic output after H, E or O.
        Private Shared Sub Schedule()
            Dim period As Integer = If(outputOn AndAlso OutputPeriod > 0, OutputPeriod, Timeout.Infinite)
            OutputTimer.Change(period, period)
        End Sub

        Private Shared Sub PeriodicOutput(state As Object)
            SyncLock Sync
                If outputOn AndAlso OutputPeriod > 0 Then SendReading()
            End SyncLock
        End Sub

        Private Shared Sub Reply(bytes As Byte())
            Dim data(7) As Byte
            bytes.CopyTo(data, 0)
            PCANBasic.Deliver(New TPCANMsg With {.ID = NodeID, .MSGTYPE = TPCANMessageType.PCAN_MESSAGE_EXTENDED,
                                                 .LEN = CByte(bytes.Length), .DATA = data})
        End Sub

        Private Shared Function LowByte(value As Integer) As Byte
            Return CByte(value And &HFF)
        End Function

        Private Shared Function HighByte(value As Integer) As Byte
            Return CByte((value >> 8) And &HFF)
        End Function

    End Class

End Namespace
