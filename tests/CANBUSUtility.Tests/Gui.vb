Imports System.Reflection

''' <summary>Drives Form1 as a user would: controls found by name, clicks, typed text, and the
''' message loop pumped while the reader thread delivers the sensor's replies.</summary>
Public MustInherit Class Gui
    Implements IDisposable

    Protected form As Form1
    Protected dialogs As Dialogs

    ''' <summary>Starts the program on the adapters listed (a blank list: none).</summary>
    Protected Sub Open(Optional channels As String = "51", Optional answer As String = "OK", Optional input As String = Nothing)
        Environment.SetEnvironmentVariable("PCAN_CHANNELS", channels)
        PCANBasic.OpenChannels.Clear()
        Sensor.RecyclePower()
        dialogs = New Dialogs(answer, input)
        form = New Form1()
        form.Show()
        Application.DoEvents()
    End Sub

    Protected Sub Connect(Optional id As String = "123456")
        Ctl("tb_nodeID").Text = id
        Click("b_EnterCanBus")
        WaitFor(Function() Reading() <> "")
    End Sub

    Protected Function Ctl(name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    Protected Sub Click(name As String)
        CType(Ctl(name), Button).PerformClick()
    End Sub

    Protected Function Reading() As String
        Return Ctl("tb_datareading").Text
    End Function

    Protected Function Status() As String
        Return Ctl("tb_dataRead").Text
    End Function

    ''' <summary>Pumps the message loop until the condition holds, for 5 s at most.</summary>
    Protected Sub WaitFor(condition As Func(Of Boolean))
        Dim limit = Date.Now.AddSeconds(5)
        While Not condition() AndAlso Date.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(condition(), "timed out; reading: " & Reading() & "; status: " & Status())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Close()
        dialogs?.Dispose()
    End Sub

End Class

''' <summary>Answers each dialog that opens beside Form1: types the input into its text box and
''' presses the named button (else its only one), and records the message it showed.</summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly timer As New Timer With {.Interval = 50}

    Public Sub New(answer As String, input As String)
        AddHandler timer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) Not TypeOf f Is Form1 AndAlso f.Visible).ToList()
                    Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Messages.Add(If(text IsNot Nothing, CStr(text.GetValue(dialog)), dialog.Controls.OfType(Of Label).First().Text))
                    For Each box In dialog.Controls.OfType(Of TextBox)()
                        box.Text = input
                    Next
                    Dim buttons = dialog.Controls.OfType(Of Button)()
                    Dim button = If(buttons.FirstOrDefault(Function(b) b.Text = answer), buttons.First())
                    button.PerformClick()
                Next
            End Sub
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub

End Class
