Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test for each job the program does, through Form1 on the stand-ins of stubs/.</summary>
Public Class JobTests
    Inherits Gui

    <Fact>
    Sub StartConnectsToTheAdapterAt250k()
        Open()
        Assert.Equal("CANBus Utility", form.Text)
        Assert.NotNull(form.Icon)
        Assert.Equal(New Size(303, 66), CType(Ctl("PictureBox1"), PictureBox).Image.Size)
        ' The high nibble of 51h is 5, which is PCAN_USB in the stub's device enum.
        Assert.Equal("PCAN_USB 1 (51h)", Ctl("cbbChannel").Text)
        Assert.Equal(TPCANBaudrate.PCAN_BAUD_250K, PCANBasic.OpenChannels(&H51).Baudrate)
        Assert.Empty(dialogs.Messages)
    End Sub

    <Theory>
    <InlineData("123456")>
    <InlineData("0041E240")>
    Sub ConnectFillsTheSensorsData(id As String)
        Open()
        Connect(id)
        ' Both inputs end as 0041E240, which is &H400000 Or 123456 (123456 is &H1E240).
        Assert.Equal("0041E240", Ctl("tb_nodeID").Text)
        ' The C reply is "*SIM100*123456*01/15/2026*100*PSI", 33 bytes sent as five frames of 8,
        ' 8, 8, 8 and 1 bytes.
        Assert.Equal("SIM100", Ctl("tb_modnum").Text)
        Assert.Equal("Serial#: 123456", Ctl("tb_sernum").Text)
        Assert.Equal("Cal Date: 01/15/2026", Ctl("tb_caldate").Text)
        Assert.Equal("FS Pres: 100 PSI", Ctl("tb_fspress").Text)
        Assert.Equal("FS Counts: 62000", Ctl("tb_fscounts").Text)
        Assert.Equal("Zero Counts: 2000", Ctl("tb_zerocounts").Text)
        Assert.Equal({"10", "40", "0"}, {Ctl("tb_movingavg").Text, Ctl("cb_samplefreq").Text, Ctl("tb_outputper").Text})
        Assert.True(Ctl("Panel2").Enabled AndAlso Ctl("Panel3").Enabled AndAlso Ctl("Panel4").Enabled)
        Assert.Equal("PSI", Ctl("RadioButton2").Text)
        ' Zero pressure gives raw counts of 2000. The temperature of 722 tenths shows as 72.2F.
        Assert.StartsWith("2000 72.2F ", Reading())
    End Sub

    <Fact>
    Sub LiveReadingInCountsEngUnitsAndPeriodicOutput()
        Open()
        Connect()
        Sensor.Pressure = 50
        Click("b_getdata")
        ' At 50 PSI the count is 2000 + 50/100 × (62000 − 2000) = 32000, which shows as 50.00 in
        ' PSI.
        WaitFor(Function() Reading().StartsWith("32000 72.2F "))
        CType(Ctl("RadioButton2"), RadioButton).Checked = True
        WaitFor(Function() Reading().StartsWith("50.00 72.2F "))
        ' This reaches the sensor as 1 × 100 = 100 ms, just as 5 gives 500 in the apply test.
        Ctl("tb_outputper").Text = "1"
        Click("b_applychanges")
        Sensor.Pressure = 25
        WaitFor(Function() Reading().StartsWith("25.00 72.2F "))
        ' Readings that arrive while the node ID box is being retyped are passed over.
        Ctl("tb_nodeID").Text = ""
        Sensor.Pressure = 75
        ' About three 100 ms periods pass while the box is empty, and DoEvents lets the form take
        ' those readings before the ID is retyped.
        Threading.Thread.Sleep(300)
        Application.DoEvents()
        Ctl("tb_nodeID").Text = "0041E240"
        WaitFor(Function() Reading().StartsWith("75.00 72.2F "))
    End Sub

    <Fact>
    Sub ApplySendsOnlyTheChangedSettings()
        Open()
        Connect()
        Ctl("tb_movingavg").Text = "20"
        Ctl("tb_outputper").Text = "5"
        ' This is changed on the sensor behind the form, whose combo box still shows code 3's
        ' entry. If 7 survives the apply, no Q command was sent.
        Sensor.FrequencyCode = 7
        Click("b_applychanges")
        Assert.Equal({20, 500, 7}, {Sensor.MovingAverage, Sensor.OutputPeriod, Sensor.FrequencyCode})
        Connect()
        ' Read back on reconnect: average 20, code 7 shown as 640, and 500 ms shown as 5.
        Assert.Equal({"20", "640", "5"}, {Ctl("tb_movingavg").Text, Ctl("cb_samplefreq").Text, Ctl("tb_outputper").Text})
    End Sub

    <Fact>
    Sub SaveToEepromAppliesAndSaves()
        Open(answer:="Yes")
        Connect()
        CType(Ctl("cb_samplefreq"), ComboBox).SelectedIndex = 5
        Click("b_EEPROM")
        ' W only copies the current settings, so SavedCode 5 shows that the apply reached the
        ' sensor before the save.
        Assert.Equal({5, 5}, {Sensor.SavedCode, Sensor.FrequencyCode})
        Assert.Equal("Settings saved to EEPROM!", Status())
        Assert.Equal({"This will save the settings above to EEPROM! Are you sure?", "Settings saved to EEPROM!"}, dialogs.Messages)
    End Sub

    <Theory>
    <InlineData("b_autozero", 5, 2000, "AutoZero Complete")>
    <InlineData("b_autospan", 95, 62000, "AutoSpan Complete")>
    Sub AutoZeroAndAutoSpanSetTheReading(button As String, pressure As Double, counts As Integer, message As String)
        Open()
        Connect()
        ' Zero at 5 PSI: raw 5000, offset −3000, reading 2000. Span at 95 PSI: raw 59000, gain
        ' 60000/57000, reading 2000 + 57000 × gain = 62000.
        Sensor.Pressure = pressure
        Click(button)
        Assert.Equal(message, Status())
        WaitFor(Function() Reading().StartsWith(counts & " "))
    End Sub

    <Theory>
    <InlineData("b_plus", 2001)>
    <InlineData("b_minus", 1999)>
    Sub FineAdjustMovesTheReadingOneCount(button As String, counts As Integer)
        Open()
        Connect()
        ' Each + or − moves the offset by one count away from the zero reading of 2000.
        Click(button)
        WaitFor(Function() Reading().StartsWith(counts & " "))
    End Sub

    <Fact>
    Sub RestoreClearsTheAdjustments()
        Open()
        Connect()
        Sensor.Pressure = 5
        Click("b_autozero")
        Click("b_plus")
        WaitFor(Function() Reading().StartsWith("2001 "))
        ' R sets offset to 0 and gain to 1, so 5 PSI reads its raw 5000 again.
        Click("b_restorcalib")
        Assert.Equal("Post Cal Values Reset", Status())
        WaitFor(Function() Reading().StartsWith("5000 "))
    End Sub

    <Fact>
    Sub CloseStopsTheReaderAndReleasesTheChannel()
        Open()
        Connect()
        Dim reader = CType(GetType(Form1).GetField("m_ReadThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), Threading.Thread)
        form.Close()
        ' Join waits up to 2 s for the reader to end. The empty dictionary shows that Uninitialize
        ' removed &H51.
        Assert.True(reader.Join(2000))
        Assert.Empty(PCANBasic.OpenChannels)
    End Sub

End Class
