''' <summary>The error paths and branches the jobs rest on.</summary>
Public Class ErrorPathTests
    Inherits Gui

    <Fact>
    Sub NoAdapterShowsTheDriversErrorText()
        ' A single space, not an empty string: setting the variable to empty removes it, and the
        ' stub then falls back to 51. The space trims to nothing, so no handle is present and
        ' every Initialize gives PCAN_ERROR_ILLHW.
        Open(channels:=" ")
        Dim text As New StringBuilder(256)
        ' The expected message is taken from the stub's own text for PCAN_ERROR_ILLHW, so the test
        ' follows that wording.
        PCANBasic.GetErrorText(TPCANStatus.PCAN_ERROR_ILLHW, 0, text)
        Assert.Equal({text.ToString()}, dialogs.Messages)
        Assert.Equal("", Ctl("cbbChannel").Text)
        Assert.Empty(PCANBasic.OpenChannels)
    End Sub

    <Theory>
    <InlineData("2", "PCAN_USB 2 (52h)")>
    <InlineData("", "PCAN_USB 1 (51h)")>
    Sub TwoAdaptersAskWhichOne(answer As String, channel As String)
        ' The answer is typed into the dialog's box: 2 picks handle &H52, and an empty answer
        ' keeps the first one, &H51.
        Open(channels:="51,52", input:=answer)
        Assert.StartsWith("Multiple CAN Hardware detected.", dialogs.Messages.Single())
        Assert.Equal(channel, Ctl("cbbChannel").Text)
        ' Parses the two hex digits after the parenthesis (52 from "PCAN_USB 2 (52h)") and checks
        ' that this handle was the one initialized.
        Assert.True(PCANBasic.OpenChannels.ContainsKey(Convert.ToByte(channel.Substring(channel.IndexOf("("c) + 1, 2), 16)))
        Connect()
        Assert.Equal("SIM100", Ctl("tb_modnum").Text)
    End Sub

    <Fact>
    Sub EmptyNodeIdAsksForOne()
        Open()
        Click("b_EnterCanBus")
        Assert.Equal({"Please Enter Serial Number or Node ID and try again"}, dialogs.Messages)
    End Sub

    <Fact>
    Sub NoSensorAnswering()
        Open()
        ' &H400000 Or 654321 is not the sensor's node ID, so the stub drops every command and no
        ' calibration reply comes back.
        Ctl("tb_nodeID").Text = "654321"
        Click("b_EnterCanBus")
        Assert.Equal("Error Reading Calib Data! Recycle Power and Try again", Status())
        Assert.False(Ctl("Panel2").Enabled)
    End Sub

    <Fact>
    Sub FullScaleCountsBelow60000StopRetryingTheConnect()
        Open()
        ' The X reply then carries 50000 (bytes &H50, &HC3) in place of 62000.
        Sensor.FullScaleCounts = 50000
        Connect()
        Assert.Equal("Error Reading Calib Data! Recycle Power and Try again", Status())
    End Sub

    <Theory>
    <InlineData("tb_movingavg", "abc", "Enter Numberic Value between 1 - 100")>
    <InlineData("tb_movingavg", "0", "Enter Numberic Value between 1 - 100")>
    <InlineData("tb_outputper", "-5", "Enter Numric value between 100 and 10,000 or 0 for Off")>
    <InlineData("tb_outputper", "xyz", "Enter Numric value between 100 and 10,000 or 0 for Off")>
    Sub SettingOutOfRangeIsRefused(box As String, value As String, message As String)
        Open()
        Connect()
        Ctl(box).Text = value
        Assert.Equal("", Ctl(box).Text)
        Assert.Contains(message, dialogs.Messages)
        Click("b_applychanges")
        ' These are still RecyclePower's defaults, so neither refused value reached the sensor.
        Assert.Equal({10, 0}, {Sensor.MovingAverage, Sensor.OutputPeriod})
    End Sub

    <Fact>
    Sub SaveAnsweredNoSendsNothing()
        Open(answer:="No")
        Connect()
        Ctl("tb_movingavg").Text = "30"
        Click("b_EEPROM")
        Assert.Equal("No settings saved1", Status())
        ' Both stay at the power-up 10, so the 30 was neither applied nor saved.
        Assert.Equal({10, 10}, {Sensor.MovingAverage, Sensor.SavedAverage})
    End Sub

    <Theory>
    <InlineData("b_autozero", 50, "AutoZero could not be processed! Check input pressure!")>
    <InlineData("b_autospan", 50, "AutoSpan could not be processed! Check input pressure!")>
    Sub AutoZeroAndAutoSpanRefusedAwayFromTheirPoint(button As String, pressure As Double, message As String)
        Open()
        Connect()
        ' 50 PSI is outside both windows (Z needs at most 10 PSI, S needs within 10 of 100). The
        ' sensor replies Z? or S? and leaves offset and gain alone, so the reading stays at 2000 +
        ' 0.5 × 60000 = 32000.
        Sensor.Pressure = pressure
        Click(button)
        Assert.Equal(message, Status())
        WaitFor(Function() Reading().StartsWith("32000 "))
    End Sub

End Class
