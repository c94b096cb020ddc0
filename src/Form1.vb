' A Windows Forms tool that talks to one device over a PCAN-Basic CAN channel, addressing it by an
' 8-digit hex extended ID and sending short ASCII command frames. On load it probes the known
' channel handles and lets the user pick one. It then initialises that channel at 250 kbit/s and
' prepares a background thread that waits on the driver's receive event. Commands go out through
' WriteToCAN, and every reply is drained by ReadMessages and decoded by ProcessMessage. How a
' reply is decoded and where it is shown depends on the shared Readbox and Ascflag fields, which
' each caller sets before it sends. Connecting reads calibration text, zero and full-scale counts
' and the current settings; other buttons change or save settings, or run zero and span routines
' that wait on readyflag.
Imports System.ComponentModel
Imports System.Threading
Imports System.Text
Imports System.Runtime.InteropServices
Imports CANBUS_Utility.Peak.Can.Basic
Public Class Form1

    Private NetID As String = "00400000"
    ''' <summary>
    ''' When True, ProcessMessage decodes reply bytes as ASCII characters instead of binary counts.
    ''' </summary>
    Private Ascflag As Boolean
    ''' <summary>
    ''' Selects how ProcessMessage decodes the next reply and where it shows it: 4 appends
    ''' calibration text, 5 shows live readings, 6 gives zero and full-scale counts, and 7 to 9 give
    ''' settings read back. ProcessMessage raises any value below 4 to 5 when a reply arrives.
    ''' </summary>
    Private Readbox As Integer
    ''' <summary>
    ''' These hold the last moving-average, output-period and sample-frequency texts seen. A
    ''' different new value sets the matching flag, so b_applychanges_Click_1 sends only the
    ''' settings that changed.
    ''' </summary>
    Private movavg As String
    Private outper As String
    Private samplefreq As String
    ''' <summary>
    ''' The change handlers set these flags. They are cleared once the setting is sent, or after the
    ''' connect sequence has filled the boxes from the device.
    ''' </summary>
    Private moveavg_flag As Boolean
    Private outper_flag As Boolean
    Private samplefreq_flag As Boolean
    ''' <summary>
    ''' Result of the last SetFilters call; b_EnterCanBus_Click_1 stops connecting when it is False.
    ''' </summary>
    Private filterset As Boolean
    ''' <summary>
    ''' Depth of recursive connect retries in b_EnterCanBus_Click_1, which gives up at 10.
    ''' </summary>
    Private connectretries As Integer

    ''' <summary>
    ''' Engineering units per count, computed as FSPress / (Fcounts - Zcounts). It keeps its
    ''' previous value, 0 before any success, when the two counts are equal.
    ''' </summary>
    Private fac As Single
    Private FSPress As Single
    Private Zcounts As Long
    Private Fcounts As Long
    ''' <summary>
    ''' Format string for scaled readings, with as many decimals as the full-scale value needs.
    ''' </summary>
    Private outputdisplay As String
    Private accuracycalc As Single
    ''' <summary>
    ''' Handshake for AutoZero and AutoSpan. It is 0 while waiting; ProcessMessage sets it to 1 for
    ''' an accepted reply and 2 for a rejected one.
    ''' </summary>
    Private readyflag As Integer

    ' ***********************************************************************************************************************
    Private m_PcanHandle As Byte
    Private m_Baudrate As TPCANBaudrate
    Private m_HwType As TPCANType
    Private m_HandlesArray() As Byte
    ''' <summary>
    ''' Delegate to ReadMessages. CANReadThreadFunc invokes it on the UI thread because ReadMessages
    ''' and ProcessMessage write to controls.
    ''' </summary>
    Private m_ReadDelegate As ReadDelegateHandler
    ''' <summary>
    ''' The driver signals this event when frames arrive, once CANReadThreadFunc has registered it.
    ''' </summary>
    Private m_ReceiveEvent As AutoResetEvent
    Private m_ReadThread As Thread
    Private Delegate Sub ReadDelegateHandler() 'Handles the asynchronous Message Read
    ' ***********************************************************************************************************************
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' ***********************************************************************************************************************
        ' Add any initialization after the InitializeComponent() call. 
        m_HandlesArray = New Byte() {&H41, &H42, &H43, &H44, &H45, &H46, &H47, &H48,
                                     &H51, &H52, &H53, &H54, &H55, &H56, &H57, &H58,
                                     &H61, &H62
                                    }
        ' ***********************************************************************************************************************

    End Sub
    ''' <summary>
    ''' The reader thread is stopped first, so it no longer invokes ReadMessages on the form while
    ''' the channel is being released.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing


        m_ReadThread.Abort() 'We free the thread before the dialog is removed from the memory

        'Uninitialization of the opened CAN Channel
        btnRelease_Click(sender, e)


    End Sub
    ''' <summary>
    ''' Order matters here. CANHwSearch fills cbbChannel and selects the last entry, which sets
    ''' m_PcanHandle through cbbChannel_SelectedIndexChanged_1 before btnInit_Click initialises that
    ''' handle. The reader thread is only created here; b_EnterCanBus_Click_1 starts it after the
    ''' first connect.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' ***********************************************************************************************************************
        'Detect any connected CAN Hardware
        'Check if there are more than one Hardware available
        Dim msgBoxstr As String
        Dim inputstr As String
        Dim I As Integer
        CANHwSearch(sender, e)
        If cbbChannel.Items.Count > 1 Then
            For I = 0 To cbbChannel.Items.Count - 1
                ' Builds a numbered list for the prompt, one line per detected channel.
                msgBoxstr = msgBoxstr & (I + 1).ToString & " - " & cbbChannel.Items(I).ToString & vbLf
            Next
            inputstr = InputBox("Multiple CAN Hardware detected." & vbLf &
                                msgBoxstr & vbLf & "Type the CAN Hardware Index you want to connect to(1,2..)", "CANBus Hardware", "1")
            'If InputBox is cancelled, or the answer is no listed index, the index =1 is chosen
            If Not IsNumeric(inputstr) OrElse Int(inputstr) < 1 OrElse Int(inputstr) > cbbChannel.Items.Count Then
                inputstr = "1"
            End If
            ' Converts the 1-based answer to a list index; for example, typing 2 selects item 1,
            ' and that selection updates m_PcanHandle.
            cbbChannel.SelectedIndex = Int(inputstr) - 1

        End If

        'We disable the Channel searching group
        cbbChannel.Enabled = False

        'We start the connection with CAN Hardware (active at pop up)
        btnInit_Click(sender, e)

        'Configure the Read thread
        Readbox = 0
        m_ReadDelegate = New ReadDelegateHandler(AddressOf ReadMessages)
        m_ReceiveEvent = New AutoResetEvent(False)
        Dim ReadThreadStart As New ThreadStart(AddressOf CANReadThreadFunc)
        m_ReadThread = New Thread(ReadThreadStart)
        m_ReadThread.IsBackground = True

        ' No zero or span request is pending yet.
        readyflag = 1


        ' ***********************************************************************************************************************


    End Sub


    ''' <summary>
    ''' Runs the whole connect sequence. Each step sends one command, sleeps so the reply can
    ''' arrive, then drains the queue with ReadMessages, while Readbox and Ascflag tell
    ''' ProcessMessage how to decode what comes back.
    ''' </summary>
    Private Sub b_EnterCanBus_Click_1(sender As Object, e As EventArgs) Handles b_EnterCanBus.Click
        Dim data() As String
        Dim counter As Integer = 0
        Dim nodeidstr As String
        Dim spacervalue As String
        If tb_nodeID.Text <> "" Then
            ' A 6-character entry must be a decimal serial number, any other a hex ID.
            If Not IsNumeric(If(tb_nodeID.Text.Length = 6, "", "&H") & tb_nodeID.Text) Then
                MsgBox("Please Enter Serial Number or Node ID and try again")
                Exit Sub
            End If
            ' Any other length is used as typed, as a hex ID. ReadMessages only matches replies
            ' once the box holds exactly 8 characters, and the filter is set for those.
            If tb_nodeID.Text.Length = 6 Then
                nodeidstr = Trim(tb_nodeID.Text)
                ' Worked example: serial 000123 gives Hex(&H400000 Or 123) = "40007B", which the
                ' loop below pads to "0040007B".
                spacervalue = Hex(&H400000 Or Int(nodeidstr))
                While spacervalue.Length < 8
                    spacervalue = "0" + spacervalue
                End While
                tb_nodeID.Text = spacervalue
            End If
            If tb_nodeID.Text.Length = 8 Then
                Ascflag = False
                ' Readbox 99 falls through to ProcessMessage's generic branch, so the reply to "H"
                ' is shown in tb_dataRead as a 16-bit number built from bytes 1 and 2.
                Readbox = 99

                ' Restricts reception to frames whose ID equals the node ID. SetFilters parses
                ' tb_nodeID.Text as hex, so it needs the padded 8-digit form.
                SetFilters()
                If filterset = False Then
                    MsgBox("Cannot Contiune. Please restart CAN Bus and try again!")
                    Exit Sub
                End If
                ' Reset clears the driver's queues before and after the "H" exchange, so stale
                ' frames are not decoded under the calibration settings that follow.
                PCANBasic.Reset(m_PcanHandle)

                WriteToCAN(tb_nodeID.Text, "H")
                Threading.Thread.Sleep(100)
                ReadMessages()
                PCANBasic.Reset(m_PcanHandle)
            End If


            ' Calibration text: Readbox 4 together with Ascflag makes ProcessMessage append each
            ' frame's bytes to tb_dataRead as characters.
            Readbox = 4
            Ascflag = True
            WriteToCAN(tb_nodeID.Text, "C")
            Threading.Thread.Sleep(100)
            ReadMessages()
            If tb_dataRead.Text <> "" Then

                ' Fields are separated by "*". data(0) holds whatever comes before the first
                ' separator, such as the "Message Sent" text WriteToCAN leaves in the box, and is
                ' not used. Fields 1 to 5 must all be present.
                data = Split(tb_dataRead.Text, "*")
                ' Resends "C" until at least six fields arrive, up to 10 times. Text longer than
                ' 100 characters ends the retries at once.
                While UBound(data) < (5) And counter < 10
                    Readbox = 4
                    WriteToCAN(tb_nodeID.Text, "C")
                    Threading.Thread.Sleep(100)
                    ReadMessages()


                    data = Split(tb_dataRead.Text, "*")
                    counter = counter + 1
                    If (tb_dataRead.Text.Length > 100) Then
                        counter = 10
                    End If

                End While
                ' The error is reported only when the retries ran out and the text is still short
                ' of fields or too long.
                If counter >= 10 And (UBound(data) < 5 Or tb_dataRead.Text.Length > 100) Then
                    tb_dataRead.Text = "Error Reading Calib Data! Recycle Power and Try again"
                    Exit Sub
                End If


                ' Field order taken from the reply: model, serial, calibration date, full-scale
                ' value and its unit.
                tb_modnum.Text = data(1)
                tb_sernum.Text = "Serial#: " & data(2)
                tb_caldate.Text = "Cal Date: " & data(3)
                tb_fspress.Text = "FS Pres: " & data(4) & " " & data(5)
                ' The number of decimals follows from the full-scale value. FS 100 gives
                ' log10(0.01) = -2, so 2 decimals and "0.00". FS 15 gives log10(0.0015) ≈ -2.82,
                ' rounded up to 3, so "0.000". Results outside 2 to 6, or a non-negative log, fall
                ' back to one decimal.
                accuracycalc = Val(data(4)) * 0.0001
                accuracycalc = Math.Log10(accuracycalc)
                If accuracycalc < 0 Then
                    accuracycalc = Math.Abs(accuracycalc)
                    accuracycalc = Math.Ceiling(accuracycalc)
                    If accuracycalc = 2 Then
                        outputdisplay = "0.00"
                    ElseIf accuracycalc = 3 Then
                        outputdisplay = "0.000"
                    ElseIf accuracycalc = 4 Then
                        outputdisplay = "0.0000"
                    ElseIf accuracycalc = 5 Then
                        outputdisplay = "0.00000"
                    ElseIf accuracycalc = 6 Then
                        outputdisplay = "0.000000"
                    Else
                        outputdisplay = "0.0"
                    End If
                Else
                    outputdisplay = "0.0"
                End If


                ' The second radio button is labelled with the unit and selects scaled output in
                ' ProcessMessage.
                RadioButton2.Text = data(5)
                FSPress = Val(data(4))

                tb_dataRead.Text = "Ready to get Data!"
                ' Readbox 6 stores the counts in the "X" reply as Zcounts and Fcounts and computes
                ' fac from them, so FSPress must already be set.
                Readbox = 6
                Ascflag = False
                WriteToCAN(tb_nodeID.Text, "X")
                Threading.Thread.Sleep(50)
                ReadMessages()
                Panel4.Enabled = True
                Panel3.Enabled = True
                Panel2.Enabled = True
                cb_samplefreq.Enabled = True
                tb_outputper.Enabled = True
                tb_movingavg.Enabled = True
                b_applychanges.Enabled = True
                b_EEPROM.Enabled = True

                ' Each "-1" value queries a setting. Readbox 7, 8 and 9 route the answers into the
                ' output period, moving average and sample frequency controls.
                WriteToCAN(tb_nodeID.Text, "O" + Str(-1))
                Threading.Thread.Sleep(50)
                Readbox = 7
                ReadMessages()
                WriteToCAN(tb_nodeID.Text, "A" + Str(-1))
                Threading.Thread.Sleep(50)
                Readbox = 8
                ReadMessages()
                WriteToCAN(tb_nodeID.Text, "Q" + Str(-1))
                Threading.Thread.Sleep(50)
                Readbox = 9
                ReadMessages()
                ' Filling those controls fires their change handlers, which set these flags.
                ' Clearing the flags here keeps b_applychanges_Click_1 from resending values just
                ' read from the device.
                moveavg_flag = False
                samplefreq_flag = False
                outper_flag = False
                ' ProcessMessage raises Readbox 0 to 5, so replies after "E" land in the live
                ' reading box.
                Readbox = 0

                WriteToCAN(tb_nodeID.Text, "E")
                Threading.Thread.Sleep(50)
                ReadMessages()


                ' A thread can only be started once. On a repeated connect, Start throws and the
                ' empty Catch leaves the running thread in place.
                Try
                    m_ReadThread.Start()
                Catch ex As Exception

                End Try


                ' Requests a reading. Checking RadioButton1 also fires its CheckedChanged handler,
                ' which requests another.
                b_getdata_Click_1(sender, e)
                RadioButton1.Checked = True
                RadioButton2.Checked = False

                ' tb_fscounts holds "FS Counts: n" from the "X" reply, so data(1) is the count.
                data = Split(tb_fscounts.Text, ":")
                ' Repeats the connect, up to 10 times, until the FS counts read back by "X" reach
                ' 60000. If the box has no ":", the check is skipped.
                If (UBound(data) > 0) Then

                    If (Val(data(1)) < 60000) Then
                        If connectretries < 10 Then
                            connectretries = connectretries + 1
                            ' The retry is recursive. connectretries counts the depth and is
                            ' decremented on return, so it is back to 0 after the outermost call.
                            b_EnterCanBus_Click_1(sender, e)
                            connectretries = connectretries - 1
                        Else
                            tb_dataRead.Text = "Error Reading Calib Data! Recycle Power and Try again"
                        End If
                        Exit Sub

                    End If
                End If

            End If
        Else
            MsgBox("Please Enter Serial Number or Node ID and try again")
        End If

    End Sub

 
    ''' <summary>
    ''' Non-numeric or out-of-range text is rejected by clearing the box. An accepted value that
    ''' differs from the last one marks the setting for sending.
    ''' </summary>
    Private Sub tb_movingavg_TextChanged_1(sender As Object, e As EventArgs) Handles tb_movingavg.TextChanged
        If (IsNumeric(tb_movingavg.Text) = False) Then
            tb_movingavg.Text = ""
            MsgBox("Enter Numberic Value between 1 - 100")
            Exit Sub
        End If
        If (Val(tb_movingavg.Text) <= 0 Or Val(tb_movingavg.Text) > 100) Then
            tb_movingavg.Text = ""
            MsgBox("Enter Numberic Value between 1 - 100")
            Exit Sub
        End If
        If (movavg <> tb_movingavg.Text) Then
            movavg = tb_movingavg.Text
            moveavg_flag = True
        End If


    End Sub

    ''' <summary>
    ''' Any change of selection marks the sample frequency for sending.
    ''' </summary>
    Private Sub cb_samplefreq_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_samplefreq.SelectedIndexChanged
        If (samplefreq <> cb_samplefreq.Text) Then
            samplefreq = cb_samplefreq.Text
            samplefreq_flag = True
        End If
    End Sub

    Private Sub tb_outputper_TextChanged_1(sender As Object, e As EventArgs) Handles tb_outputper.TextChanged
        ' Accepts 0 to 10000 or an empty box. Val of empty text is 0, and the IsNumeric test
        ' applies only to non-empty text.
        If (Val(tb_outputper.Text) < 0 Or Val(tb_outputper.Text) > 10000 Or (IsNumeric(tb_outputper.Text) = False And tb_outputper.Text <> "")) Then
            tb_outputper.Text = ""
            MsgBox("Enter Numric value between 100 and 10,000 or 0 for Off")
            Exit Sub
        End If
        If (outper <> tb_outputper.Text) Then
            outper = tb_outputper.Text
            outper_flag = True
        End If


    End Sub

 
    ''' <summary>
    ''' Only sends "D". The reply arrives through the receive event and CANReadThreadFunc, and
    ''' Readbox 5 makes ProcessMessage show it in tb_datareading.
    ''' </summary>
    Private Sub b_getdata_Click_1(sender As Object, e As EventArgs) Handles b_getdata.Click
        Ascflag = False
        Readbox = 5
        WriteToCAN(tb_nodeID.Text, "D")
    End Sub

    ''' <summary>
    ''' Pending changes are applied first, so "W" stores the updated settings on the device.
    ''' </summary>
    Private Sub b_EEPROM_Click_1(sender As Object, e As EventArgs) Handles b_EEPROM.Click
        If MessageBox.Show("This will save the settings above to EEPROM! Are you sure?", "Save to EEPROM", MessageBoxButtons.YesNo) _
                        = Windows.Forms.DialogResult.Yes Then
            b_applychanges_Click_1(sender, e)
            Threading.Thread.Sleep(50)
            WriteToCAN(tb_nodeID.Text, "W")
            Threading.Thread.Sleep(50)
            ReadMessages()
            tb_dataRead.Text = "Settings saved to EEPROM!"
            MsgBox("Settings saved to EEPROM!")
        Else
            tb_dataRead.Text = "No settings saved1"
        End If
    End Sub

    ''' <summary>
    ''' Sends "H" and clears the queues, then sends only the settings whose flags are set, then "E"
    ''' and a new reading request. Each send is followed by a sleep and a drain, so replies are
    ''' consumed before the next command goes out.
    ''' </summary>
    Private Sub b_applychanges_Click_1(sender As Object, e As EventArgs) Handles b_applychanges.Click
        Dim outputcode As String
        outputcode = "0"
        WriteToCAN(tb_nodeID.Text, "H")
        Threading.Thread.Sleep(100)
        ReadMessages()
        PCANBasic.Reset(m_PcanHandle)
        If (moveavg_flag = True) Then
            WriteToCAN(tb_nodeID.Text, "A" & Trim(tb_movingavg.Text))
            Threading.Thread.Sleep(100)
            ReadMessages()
            moveavg_flag = False
        End If


        ' Maps the selected rate to a code from 0 to 9; for example, 160 gives "5". Text not in
        ' the chain leaves the code at "0". The comparisons convert the combo text to a number.
        If (samplefreq_flag = True) Then
            If cb_samplefreq.Text = 5 Then
                outputcode = "0"
            ElseIf cb_samplefreq.Text = 10 Then
                outputcode = "1"
            ElseIf cb_samplefreq.Text = 20 Then
                outputcode = "2"
            ElseIf cb_samplefreq.Text = 40 Then
                outputcode = "3"
            ElseIf cb_samplefreq.Text = 80 Then
                outputcode = "4"
            ElseIf cb_samplefreq.Text = 160 Then
                outputcode = "5"
            ElseIf cb_samplefreq.Text = 320 Then
                outputcode = "6"
            ElseIf cb_samplefreq.Text = 640 Then
                outputcode = "7"
            ElseIf cb_samplefreq.Text = 1000 Then
                outputcode = "8"
            ElseIf cb_samplefreq.Text = 2000 Then
                outputcode = "9"
            End If

            WriteToCAN(tb_nodeID.Text, "Q" & outputcode)
            Threading.Thread.Sleep(200)
            ReadMessages()
            samplefreq_flag = False

        End If
        Threading.Thread.Sleep(100)
        If (outper_flag = True) Then
            WriteToCAN(tb_nodeID.Text, "O" & Trim(tb_outputper.Text))
            Threading.Thread.Sleep(100)
            ReadMessages()
            outper_flag = False
        End If
        WriteToCAN(tb_nodeID.Text, "E")
        Threading.Thread.Sleep(50)
        ReadMessages()


        b_getdata_Click_1(sender, e)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds one extended frame to id, which is parsed as hex. The frame carries one or two ASCII
    ''' command letters, followed by any numeric value sent least significant byte first. Example
    ''' "A10": code "A", Hex(10) = "A" padded to "0A", giving bytes 41 0A and six zeros, length 8.
    ''' Letter-only commands of one or two characters go out as their ASCII bytes.
    ''' </summary>
    Public Sub WriteToCAN(id As String, cmnd As String, Optional ByRef lencmnd As Integer = 1)

        ' ***********************************************************************************************************************
        Dim CANMsg As TPCANMsg
        Dim CANStsResult As TPCANStatus
        Dim data(7) As String
        Dim split(7) As Char
        Dim dataindex As Integer
        Dim cmndcode As String
        Dim cmndvalue As String
        Dim datalen As Integer
        Dim length As Integer
        Dim valtrans As String
        valtrans = ""

        checkNetID()

        ' Clearing the box first means it shows only this send's status and the replies decoded
        ' after it.
        tb_dataRead.Text = ""
        ' For commands longer than two characters, the first character is the code. If the second
        ' character is not a digit, or the command starts with "D", two characters form the code,
        ' the next six the value and the rest valtrans.
        If cmnd.Length > 2 Then
            cmndcode = Mid(cmnd, 1, 1)
            cmndvalue = Mid(cmnd, 2)
            If IsNumeric(Mid(cmnd, 2, 1)) = False Or Mid(cmnd, 1, 1) = "D" Then
                cmndcode = Mid(cmnd, 1, 2)
                cmndvalue = Mid(cmnd, 3, 6)
                valtrans = Mid(cmnd, 9)
            End If
            ' O, Q and A always use one code letter and the whole rest as the value, overriding
            ' the split above; for example, "O-1" becomes code "O", value "-1".
            If Mid(cmnd, 1, 1) = "O" Or Mid(cmnd, 1, 1) = "Q" Or Mid(cmnd, 1, 1) = "A" Then
                cmndcode = Mid(cmnd, 1, 1)
                cmndvalue = Mid(cmnd, 2)
            End If
            If cmndcode = "I" Then
                cmndvalue = Mid(cmnd, 2, 6)
                valtrans = Mid(cmnd, 8)
            End If
            ' A "C" command of 8 characters puts one digit, and one of 9 characters puts two
            ' digits, into byte 1 via Hex; the remainder becomes valtrans.
            If Mid(cmnd, 1, 1) = "C" Then
                If cmnd.Length = 8 Then
                    cmndcode = Mid(cmnd, 1, 1)
                    cmndvalue = Mid(cmnd, 2, 1)
                    valtrans = Mid(cmnd, 3)
                    data(1) = Hex(cmndvalue)

                ElseIf cmnd.Length = 9 Then
                    cmndcode = Mid(cmnd, 1, 1)
                    cmndvalue = Mid(cmnd, 2, 2)
                    valtrans = Mid(cmnd, 4)
                    data(1) = Hex(cmndvalue)
                End If
            Else
                'Set the value of data flushing the register
                If (IsNumeric(cmndvalue)) Then
                    ' Decimal values become hex, and an odd digit count gets a leading zero so the
                    ' text splits into whole bytes.
                    cmndvalue = Hex(cmndvalue)
                End If
                If (cmndvalue.Length Mod 2) Then
                    cmndvalue = "0" & cmndvalue
                End If

                ' Bytes are taken from the right end, so the least significant goes first. After a
                ' one-letter code, "03E8" (1000) yields data(1) = E8 and data(2) = 03.
                dataindex = cmndcode.Length
                For i As Integer = cmndvalue.Length - 1 To 1 Step -2
                    data(dataindex) = Mid(cmndvalue, i, 2)
                    dataindex = dataindex + 1
                Next


            End If
            ' Code letters are stored as ASCII hex in the first one or two bytes, ahead of the
            ' value bytes.
            If (cmndcode.Length = 1) Then
                data(0) = ConvertTohex(cmndcode)
            Else
                For i As Integer = 0 To cmndcode.Length - 1
                    data(i) = ConvertTohex(Mid(cmndcode, i + 1, 1))
                Next

            End If


            ' For "I", valtrans is zero-padded to eight hex digits and stored reversed in bytes 4
            ' to 7; for example, "1234" becomes "00001234" and bytes 34 12 00 00.
            If valtrans.Length > 0 AndAlso cmndcode = "I" Then
                While (valtrans.Length < 8)
                    valtrans = "0" + valtrans

                End While
                data(4) = Mid(valtrans, 7, 2)
                data(5) = Mid(valtrans, 5, 2)
                data(6) = Mid(valtrans, 3, 2)
                data(7) = Mid(valtrans, 1, 2)

            End If


            ' Every long command is sent as a full 8-byte frame, with unfilled bytes as zero.
            datalen = data.Length
        Else

            If cmnd.Length <= 2 Then

                ' Two-character O, Q or A commands such as "A5" are encoded like the long form and
                ' also sent as 8 bytes.
                If Mid(cmnd, 1, 1) = "O" Or Mid(cmnd, 1, 1) = "Q" Or Mid(cmnd, 1, 1) = "A" Then
                    cmndcode = Mid(cmnd, 1, 1)
                    cmndvalue = Mid(cmnd, 2)

                    data(0) = ConvertTohex(cmndcode)
                    If (IsNumeric(cmndvalue)) Then
                        cmndvalue = Hex(cmndvalue)
                    End If
                    If (cmndvalue.Length Mod 2) Then
                        cmndvalue = "0" & cmndvalue
                    End If

                    dataindex = cmndcode.Length
                    For i As Integer = cmndvalue.Length - 1 To 1 Step -2
                        data(dataindex) = Mid(cmndvalue, i, 2)
                        dataindex = dataindex + 1
                    Next

                    datalen = data.Length
                Else
                    If (IsNumeric(cmnd)) Then
                    Else
                        ' Letter commands such as "H" or "+" send one byte per character.
                        split = cmnd.ToCharArray
                        For i As Integer = 0 To split.Length - 1
                            data(i) = ConvertTohex(split(i))
                        Next
                    End If
                    datalen = split.Length
                    If lencmnd <> 1 Then

                        data(0) = Hex(cmnd)
                        While (data(0).Length <= 2)
                            data(0) = "0" + data(0)
                        End While
                        datalen = lencmnd
                    End If



                End If
            End If
        End If

        ' Sending a message
        '
        CANMsg = New TPCANMsg()
        CANMsg.DATA = New Byte(7) {}

        ' Configuring the ID and Message Type
        CANMsg.ID = Convert.ToUInt32(id, 16)
        If lencmnd <> 1 Then
            length = lencmnd
        Else
            length = datalen
        End If
        CANMsg.LEN = Convert.ToByte(length)

        CANMsg.MSGTYPE = TPCANMessageType.PCAN_MESSAGE_EXTENDED

        ' If a remote frame should be sent, we have to add a MsgType
        '
        If CheckBox_RTR.Checked = True Then
            ' Remote frames carry no data, so the length is forced to 0.
            CANMsg.MSGTYPE = CANMsg.MSGTYPE Or TPCANMessageType.PCAN_MESSAGE_RTR
            CANMsg.LEN = 0
        Else
            ' We get so much data as the Len of the message
            '
            For i As Integer = 0 To CANMsg.LEN - 1
                ' Bytes that were never filled are sent as 00.
                If data(i) = "" Then
                    data(i) = "00"
                End If

                CANMsg.DATA(i) = Convert.ToByte(data(i), 16)
            Next
        End If
        ' The message is sent to the configured hardware
        '
        CANStsResult = PCANBasic.Write(m_PcanHandle, CANMsg)

        ' ***********************************************************************************************************************

        'Status check

        ' ***********************************************************************************************************************
        If CANStsResult = TPCANStatus.PCAN_ERROR_OK Then
            tb_dataRead.Text = "Message Sent"
        Else
            MessageBox.Show(GetFormatedError(CANStsResult))
        End If
        ' ***********************************************************************************************************************
        Exit Sub
    End Sub

    ''' <summary>
    ''' Decodes one frame from the device ID. It first updates readyflag while a zero or span
    ''' request is pending, then builds outdata according to Ascflag and Readbox, and finally routes
    ''' it to a control. For Readbox 7, 8 and 9 it then sets Readbox back to 5, so later frames are
    ''' treated as readings.
    ''' </summary>
    Private Sub ProcessMessage(theMsg As TPCANMsg, ReadLength As Integer)
        Dim readdata As String
        Dim index As Integer
        Dim outindex As Integer
        Dim dataarr(7) As String
        Dim outdata As String
        Dim fulldata As String
        outdata = ""
        fulldata = ""


        If Readbox < 4 Then
            Readbox = 5
        End If
        ' Applies only while readyflag is 0. First byte 80 means accepted (1); first byte 83 or
        ' 90, with or without 63 after it, means rejected (2). Otherwise a 42 followed later in
        ' the frame by an 80 also means accepted.
        If (readyflag = 0) Then
            If (theMsg.DATA(0) = 80) Then
                readyflag = 1

            ElseIf theMsg.DATA(0) = 90 And theMsg.DATA(1) = 63 Then
                readyflag = 2
            ElseIf theMsg.DATA(0) = 83 And theMsg.DATA(1) = 63 Then
                readyflag = 2
            ElseIf (theMsg.DATA(0) = 83 Or theMsg.DATA(0) = 90) Then
                readyflag = 2
            Else

                For index = 0 To 7
                    If theMsg.DATA(index) = 42 Then
                        For outindex = index + 1 To 7
                            If theMsg.DATA(outindex) = 80 Then
                                readyflag = 1
                                ' Setting both indexes to 7 ends both loops after the first match.
                                index = 7
                                outindex = 7

                            End If
                        Next
                    End If
                Next

            End If
        End If


        ' A one-byte frame is always taken as a single character, whatever the mode.
        If theMsg.LEN = 1 Then
            outdata = Convert.ToChar(theMsg.DATA(0))
        Else


            If (Ascflag = True) Then  ' Ascari for Calibration 
                ' When Readbox is 4 and the box already holds text, every byte is appended;
                ' otherwise byte 0 is skipped.
                If (ReadLength = 1) Then
                    If Readbox = 4 And tb_dataRead.Text <> "" Then
                        For index = 0 To theMsg.LEN - 1

                            outdata = outdata & Convert.ToChar(theMsg.DATA(index))
                        Next
                    Else
                        For index = 1 To theMsg.LEN - 1

                            outdata = outdata & Convert.ToChar(theMsg.DATA(index))
                        Next
                    End If

                Else
                    ' A larger ReadLength takes the last ReadLength bytes of the frame and drops
                    ' zero bytes.
                    For index = 8 - ReadLength To 7

                        If (theMsg.DATA(index) <> 0) Then
                            outdata = outdata & Convert.ToChar(theMsg.DATA(index))
                        End If

                    Next
                End If

            ElseIf (Readbox = 5) Then
                ' Example frame 10 27 D2 02 05: bytes 0-1 read least significant byte first give
                ' 0x2710 = 10000 counts, and bytes 2-3 give 0x02D2 = 722, shown as 72.2F. Byte 4
                ' gives 5, so outdata is "10000 72.2F 5".
                For index = 0 To 5

                    dataarr(index) = Hex(theMsg.DATA(index))

                    While dataarr(index).Length < 2
                        dataarr(index) = "0" & dataarr(index)

                    End While
                Next
                readdata = (dataarr(1) & dataarr(0))
                readdata = Convert.ToInt32(readdata, 16)
                ' With RadioButton2 checked and a nonzero fac, counts are scaled. For example,
                ' with Zcounts 5000 and fac 100/60000, 35000 counts give 30000 × fac = 50, shown
                ' as "50.00" under format "0.00".
                If RadioButton1.Checked = True Then
                    outdata = readdata
                Else
                    If (fac <> 0) Then
                        outdata = Format((Val(readdata) - Zcounts) * fac, outputdisplay)
                    Else
                        outdata = readdata

                    End If

                End If
                readdata = (dataarr(3) & dataarr(2))
                readdata = Convert.ToInt32(readdata, 16)
                readdata = (Int(readdata) / 10)
                outdata = outdata & " " & readdata & "F"
                readdata = (dataarr(4))
                readdata = Convert.ToInt32(readdata, 16)
                outdata = outdata & " " & readdata
            ElseIf (Readbox = 6) Then
                ' Bytes 1-2 are the zero counts and bytes 3-4 the full-scale counts, both least
                ' significant byte first. For example, Z 5000, F 65000 and FS 100 give fac =
                ' 100/60000.
                For index = 1 To (4)

                    dataarr(index) = Hex(theMsg.DATA(index))

                    While dataarr(index).Length < 2
                        dataarr(index) = "0" & dataarr(index)

                    End While
                Next
                readdata = (dataarr(2) & dataarr(1))
                readdata = Convert.ToInt32(readdata, 16)
                tb_zerocounts.Text = "Zero Counts: " & readdata
                Zcounts = Val(readdata)

                readdata = (dataarr(4) & dataarr(3))
                readdata = Convert.ToInt32(readdata, 16)
                tb_fscounts.Text = "FS Counts: " & readdata
                Fcounts = Val(readdata)
                If ((Fcounts - Zcounts) <> 0) Then
                    fac = FSPress / (Fcounts - Zcounts)
                Else
                    ' Equal counts would divide by zero, so scaled display is disabled and raw
                    ' counts are shown.
                    RadioButton1.Checked = True
                    RadioButton2.Enabled = False
                End If

            Else
                ' Other modes read a 16-bit value, least significant byte first, starting at byte
                ' ReadLength (1 by default). Modes 8 and 9 use that single byte only.
                For index = ReadLength To (ReadLength + 1)

                    dataarr(index) = Hex(theMsg.DATA(index))

                    While dataarr(index).Length < 2
                        dataarr(index) = "0" & dataarr(index)

                    End While
                Next
                outdata = dataarr(ReadLength + 1) & dataarr(ReadLength)
                If ((Readbox = 8) Or (Readbox = 9)) Then
                    outdata = dataarr(ReadLength)
                End If
                outdata = Convert.ToInt32(outdata, 16)


            End If
        End If
        If (Readbox <= 0) Then
            tb_dataRead.Text = outdata
        ElseIf Readbox = 4 Then
            tb_dataRead.Text = tb_dataRead.Text & outdata
        ElseIf Readbox = 5 Then
            tb_datareading.Text = outdata
        ElseIf Readbox = 7 Then
            ' The value read back is divided by 100 before it is shown; for example, 10000
            ' displays as 100.
            tb_outputper.Text = (Val(outdata)) / 100
            Readbox = 5
        ElseIf Readbox = 8 Then
            tb_movingavg.Text = outdata
            Readbox = 5
        ElseIf Readbox = 9 Then
            ' Only indexes 0 to 9 are applied to the frequency list.
            If (Int(outdata) >= 0 And Int(outdata) < 10) Then
                cb_samplefreq.SelectedIndex = Int(outdata)
            End If
            Readbox = 5
        Else
            tb_dataRead.Text = outdata
        End If


    End Sub

    ''' <summary>
    ''' Drains the receive queue, passing each successfully read frame whose ID equals the 8-digit
    ''' node ID to ProcessMessage. The loop stops when btnRelease is disabled, when the driver
    ''' reports an empty queue, or when tb_dataRead reaches 100 characters, which bounds how much
    ''' calibration text can accumulate.
    ''' </summary>
    Private Sub ReadMessages(Optional ReadLen As Integer = 1)

        Dim MyMsg As TPCANMsg
        MyMsg = New TPCANMsg()
        Dim MyTimeStamp As TPCANTimestamp
        Dim CANResult As TPCANStatus

        'We execute the "Read" function of the PCANBasic                
        Do
            CANResult = PCANBasic.Read(m_PcanHandle, MyMsg, MyTimeStamp)
            If (CANResult = TPCANStatus.PCAN_ERROR_OK And
                tb_nodeID.TextLength = 8 AndAlso
                MyMsg.ID = Convert.ToInt32(tb_nodeID.Text, 16)) Then
                ProcessMessage(MyMsg, ReadLen)

            End If
        Loop While (btnRelease.Enabled AndAlso
                  (Not Convert.ToBoolean(CANResult And TPCANStatus.PCAN_ERROR_QRCVEMPTY) AndAlso tb_dataRead.Text.Length < 100))

    End Sub

    ''' <summary>
    ''' Asks the driver for the text of a status code. If that fails, it returns a fallback message
    ''' showing the code in hex.
    ''' </summary>
    Private Function GetFormatedError(ByVal [error] As TPCANStatus) As String
        Dim strTemp As StringBuilder

        ' Creates a buffer big enough for a error-text
        '
        strTemp = New StringBuilder(256)
        ' Gets the text using the GetErrorText API function
        ' If the function success, the translated error is returned. If it fails,
        ' a text describing the current error is returned.
        If PCANBasic.GetErrorText([error], 0, strTemp) <> TPCANStatus.PCAN_ERROR_OK Then
            Return String.Format("An error occurred. Error-code's text ({0:X}) couldn't be retrieved", [error])
        Else
            Return strTemp.ToString()
        End If
    End Function

    Private Sub checkNetID()
    End Sub

    ''' <summary>
    ''' Returns the ASCII bytes of the text as two-digit uppercase hex; for example, "AB" gives
    ''' "4142". WriteToCAN then parses each pair back into a byte with Convert.ToByte.
    ''' </summary>
    Private Function ConvertTohex(ByVal comd As String) As String

        ' First converts the string in a byte array
        Dim stringInBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(comd)

        ' Then convert the byte array to hexa decimal values
        Dim hexvalue As String() = Array.ConvertAll(stringInBytes, Function(b) b.ToString("X2"))

        ' The result in one string
        Return String.Join(String.Empty, hexvalue)
    End Function

    ''' <summary>
    ''' Initialises the selected handle at 250 kbit/s, and the button states mirror the result.
    ''' btnRelease.Enabled in turn keeps ReadMessages looping only while connected. The bus-off
    ''' auto-reset is requested whatever the result.
    ''' </summary>
    Private Sub btnInit_Click(sender As Object, e As EventArgs) Handles btnInit.Click
        Dim res As TPCANStatus
        Dim buff As UInteger
        buff = 1
        'Connects a selected PCAN-Basic channel
        '
        m_Baudrate = TPCANBaudrate.PCAN_BAUD_250K
        m_HwType = TPCANType.PCAN_TYPE_ISA
        res = PCANBasic.Initialize(m_PcanHandle, m_Baudrate, m_HwType, &H100, 3)

        If res <> TPCANStatus.PCAN_ERROR_OK Then
            MessageBox.Show(GetFormatedError(res))

        End If

        'Sets the connection status of the main-form
        '
        btnInit.Enabled = (res <> TPCANStatus.PCAN_ERROR_OK)
        btnRelease.Enabled = Not (res <> TPCANStatus.PCAN_ERROR_OK)

        ' Enable the automatic reset on bus-off
        '
        res = PCANBasic.SetValue(m_PcanHandle, TPCANParameter.PCAN_BUSOFF_AUTORESET, buff, Marshal.SizeOf(buff))
    End Sub
    ''' <summary>
    ''' Takes the two hex digits after "(" in the entry built by FormatChannelName as the channel
    ''' handle.
    ''' </summary>
    Private Sub cbbChannel_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim hexcbbchanneltext As String = cbbChannel.Text


        hexcbbchanneltext = hexcbbchanneltext.Substring(hexcbbchanneltext.IndexOf("("c) + 1, 2)

        m_PcanHandle = Convert.ToByte(hexcbbchanneltext, 16)


    End Sub
    ''' <summary>
    ''' Uninitialises the channel and disables btnRelease, which also stops ReadMessages from
    ''' looping.
    ''' </summary>
    Private Sub btnRelease_Click(sender As Object, e As EventArgs)

        'Releases a current connected PCAN-Basic channel
        '
        PCANBasic.Uninitialize(m_PcanHandle)

        'Sets the connection status of the main-form
        '
        btnInit.Enabled = True
        btnRelease.Enabled = False

    End Sub

    'The thread function wait for messages reception 
    '
    Private Sub CANReadThreadFunc()

        Dim res As TPCANStatus
        ' The event's native handle is passed to the driver as a number, so the driver can signal
        ' it when frames arrive.
        Dim iBuffer As UInt64 = Convert.ToUInt64(m_ReceiveEvent.SafeWaitHandle.DangerousGetHandle.ToInt64)

        res = PCANBasic.SetValue(m_PcanHandle, TPCANParameter.PCAN_RECEIVE_EVENT, _
                                    iBuffer, Marshal.SizeOf(iBuffer))

        ' If registration fails the thread ends, and replies are then read only where a handler
        ' calls ReadMessages itself.
        If res <> TPCANStatus.PCAN_ERROR_OK Then
            MessageBox.Show(GetFormatedError(res), "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Waits in 50 ms slices. On each signal, Invoke runs ReadMessages on the UI thread and
        ' blocks until it returns.
        While (1)
            ' We wait for Receive Event
            '
            If m_ReceiveEvent.WaitOne(50) Then
                Invoke(m_ReadDelegate)
            End If
        End While


    End Sub

    ''' <summary>
    ''' Probes each handle in m_HandlesArray and lists those the driver reports as available. If
    ''' PCANBasic.dll cannot be found, the process ends.
    ''' </summary>
    Private Function CANHwSearch(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim res As TPCANStatus
        Dim channelCondition As UInt32

        Try
            For i As Integer = 0 To m_HandlesArray.Length - 1

                res = PCANBasic.GetValue(m_HandlesArray(i), TPCANParameter.PCAN_CHANNEL_CONDITION, channelCondition, Marshal.SizeOf(channelCondition))

                If (res = TPCANStatus.PCAN_ERROR_OK) AndAlso (channelCondition = PCANBasic.PCAN_CHANNEL_AVAILABLE) Then

                    ' The Handle is valid, the Hardware can be used.
                    ' We gets the associated USB/PCC/LAN channel index
                    ' and add the string "Value (hex)" to the combobox
                    cbbChannel.Items.Add(FormatChannelName(m_HandlesArray(i)))
                End If
            Next

            ' Selecting the last entry fires cbbChannel_SelectedIndexChanged_1, which sets
            ' m_PcanHandle. With no entries the index becomes -1.
            cbbChannel.SelectedIndex = cbbChannel.Items.Count - 1
        Catch ex As DllNotFoundException
            MessageBox.Show("Unable to find the library: PCANBasic.dll !", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(-1)
        End Try

    End Function

    ''' <summary>
    ''' The high four bits of the handle give the device type and the low four bits the channel. The
    ''' handle is appended as "(XXh)" so the selection handler can parse it back.
    ''' </summary>
    Private Function FormatChannelName(ByVal handle As Byte) As String
        Dim dt As TPCANDevice
        Dim byChannel As Byte

        ' Gets the owner device and channel for a 
        ' PCAN-Basic handle
        '
        dt = handle >> 4
        byChannel = CByte(handle And &HF)

        ' Constructs a string as 'Device Type' 'Channel' ('Handle'h)
        '
        Return String.Format("{0} {1} ({2:X2}h)", dt, byChannel, handle)
    End Function

    ''' <summary>
    ''' Closes the filter with mask 0, then opens it for exactly one extended ID, from and to the
    ''' node ID. Success is reported through filterset rather than a return value.
    ''' </summary>
    Public Function SetFilters()
        Dim res As TPCANStatus
        Dim message_mask As UInt32
        Dim strMsg As StringBuilder = New StringBuilder(256)
        message_mask = &H0
        ' Close the message filter
        '
        res = PCANBasic.SetValue(m_PcanHandle, TPCANParameter.PCAN_MESSAGE_FILTER, message_mask, Len(message_mask))

        If res <> TPCANStatus.PCAN_ERROR_OK Then
            PCANBasic.GetErrorText(res, 0, strMsg)
            MessageBox.Show(strMsg.ToString())
        Else

            'set filters
            '
            res = PCANBasic.FilterMessages(m_PcanHandle, Convert.ToUInt32(tb_nodeID.Text, 16), Convert.ToUInt32(tb_nodeID.Text, 16), TPCANMode.PCAN_MODE_EXTENDED)

            If res <> TPCANStatus.PCAN_ERROR_OK Then
                PCANBasic.GetErrorText(res, 0, strMsg)
                MessageBox.Show(strMsg.ToString())
                filterset = False
            Else
                filterset = True
            End If
        End If


    End Function

    ''' <summary>
    ''' Readbox 10 falls to the generic decoder, so the reply to "R" is shown as a 16-bit number in
    ''' tb_dataRead. Four readings then refresh the live value.
    ''' </summary>
    Private Sub b_restorcalib_Click(sender As Object, e As EventArgs) Handles b_restorcalib.Click
        Dim j As Integer
        Readbox = 10
        WriteToCAN(tb_nodeID.Text, "R")
        Threading.Thread.Sleep(50)
        ReadMessages()

        Readbox = 5
        For j = 0 To 3
            b_getdata_Click_1(sender, e)
            Threading.Thread.Sleep(50)
            ReadMessages()
        Next
        tb_dataRead.Text = "Post Cal Values Reset"


    End Sub

    ''' <summary>
    ''' After "+", the queue is drained and a new reading requested so the display follows the
    ''' change.
    ''' </summary>
    Private Sub b_plus_Click(sender As Object, e As EventArgs) Handles b_plus.Click
        WriteToCAN(tb_nodeID.Text, "+")
        Threading.Thread.Sleep(50)
        ReadMessages()
        b_getdata_Click_1(sender, e)

    End Sub

    ''' <summary>
    ''' Same sequence as b_plus_Click, with command "-".
    ''' </summary>
    Private Sub b_minus_Click(sender As Object, e As EventArgs) Handles b_minus.Click
        WriteToCAN(tb_nodeID.Text, "-")
        Threading.Thread.Sleep(50)
        ReadMessages()
        b_getdata_Click_1(sender, e)

    End Sub

    ''' <summary>
    ''' Holds the handler until readyflag leaves 0. DoEvents lets the reader thread's Invoke run
    ''' ReadMessages and ProcessMessage, which set the flag. The loop ends only when a reply of one
    ''' of the recognised forms arrives.
    ''' </summary>
    Private Sub b_autozero_Click(sender As Object, e As EventArgs) Handles b_autozero.Click
        readyflag = 0
        WriteToCAN(tb_nodeID.Text, "Z")
        While readyflag = 0
            Application.DoEvents()
            Me.Enabled = False
            tb_dataRead.Text = "AutoZero in Progress...Please Wait.."
        End While
        Me.Enabled = True
        b_getdata_Click_1(sender, e)
        ' A value of 2 means the device answered with a rejection pattern rather than success.
        If readyflag = 1 Then
            tb_dataRead.Text = "AutoZero Complete"
        Else
            tb_dataRead.Text = "AutoZero could not be processed! Check input pressure!"
        End If
    End Sub

    ''' <summary>
    ''' Same handshake as b_autozero_Click, with command "S".
    ''' </summary>
    Private Sub b_autospan_Click(sender As Object, e As EventArgs) Handles b_autospan.Click
        readyflag = 0
        WriteToCAN(tb_nodeID.Text, "S")
        While readyflag = 0
            Application.DoEvents()
            Me.Enabled = False
            tb_dataRead.Text = "AutoSpan in Progress...Please Wait.."
        End While
        Me.Enabled = True
        b_getdata_Click_1(sender, e)
        If readyflag = 1 Then
            tb_dataRead.Text = "AutoSpan Complete"
        Else
            tb_dataRead.Text = "AutoSpan could not be processed! Check input pressure!"


        End If


    End Sub

    ''' <summary>
    ''' Either radio button change requests a fresh reading, which ProcessMessage shows raw or
    ''' scaled.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        b_getdata_Click_1(sender, e)

    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        b_getdata_Click_1(sender, e)

    End Sub

    ''' <summary>
    ''' For example, an entry ending in "(3Ah)" gives handle &amp;H3A.
    ''' </summary>
    Private Sub cbbChannel_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cbbChannel.SelectedIndexChanged
        Dim hexcbbchanneltext As String = cbbChannel.Text


        hexcbbchanneltext = hexcbbchanneltext.Substring(hexcbbchanneltext.IndexOf("("c) + 1, 2)

        m_PcanHandle = Convert.ToByte(hexcbbchanneltext, 16)
    End Sub

    ''' <summary>
    ''' Read-only wrapper that holds a received frame and exposes it through CANMsg.
    ''' </summary>
    Private Class MessageStatus
        Private m_Msg As TPCANMsg
        Private m_iIndex As Integer

        Public Sub New(newMsg As TPCANMsg)
            m_Msg = newMsg
        End Sub

        Public ReadOnly Property CANMsg As TPCANMsg
            Get
                Return m_Msg
            End Get
        End Property
    End Class

    ' ***********************************************************************************************************************
End Class
