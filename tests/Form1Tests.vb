Imports System.IO.Ports
Imports System.Reflection
Imports Xunit
Imports ZS_6143AF

' Run with stubs/loopback.sh, whose loopback is the port /dev/ttyUSB0.
Public Class Form1Tests
    ''' <summary>
    ''' ChooseLoopback requires this exact name among the combo box items, so it must match the port
    ''' the loopback script creates.
    ''' </summary>
    Private Const LoopbackPort As String = "/dev/ttyUSB0"

    ''' <summary>
    ''' Showing the form raises its Load event and creates its controls; each caller disposes it
    ''' through a Using block.
    ''' </summary>
    Private Shared Function ShownForm() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    ' Chooses the loopback's port; a missing one fails here instead of showing a message box.
    Private Shared Sub ChooseLoopback(form As Form1)
        Assert.Contains(LoopbackPort, form.ComboBox1.Items.Cast(Of String)())
        form.ComboBox1.SelectedItem = LoopbackPort
    End Sub

    ' Does the runtime's part, which Mono leaves out: raises DataReceived on a worker thread once
    ' the bytes are in, and waits for the handler while the UI thread is busy, as closing the port
    ' does; then the UI thread shows what the handler handed it.
    Private Shared Sub RaiseDataReceived(port As SerialPort, bytes As Integer)
        ' The loop polls every 20 ms for up to five seconds until the loopback has delivered the
        ' expected byte count, then carries on even if it timed out.
        Dim deadline = Date.Now.AddSeconds(5)
        While port.BytesToRead < bytes AndAlso Date.Now < deadline
            Threading.Thread.Sleep(20)
        End While
        ' SerialDataReceivedEventArgs has only a non-public constructor, so it is built by
        ' reflection with SerialData.Chars.
        Dim args = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Object() {SerialData.Chars}, Nothing)
        ' OnDataReceived is not public, so it is found by its one-argument signature and invoked
        ' by reflection on the new thread.
        Dim handler As New Threading.Thread(Sub() GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing).Invoke(port, New Object() {args}))
        handler.Start()
        ' For these two seconds the UI thread is not pumping messages, so a handler that waits on
        ' the UI thread does not return and returned is False.
        Dim returned = handler.Join(2000)
        ' Pumping the queued messages here lets any UI work the handler posted run, so the
        ' unbounded Join below cannot hang on it.
        Windows.Forms.Application.DoEvents()
        handler.Join()
        ' The check comes after the second Join, so the worker thread has finished even when the
        ' assertion fails.
        Assert.True(returned, "the DataReceived handler waited for the UI thread")
    End Sub

    <Fact>
    Public Sub StartListsThePortsWithTheFirstSelected()
        Using form = ShownForm()
            Assert.Equal(SerialPort.GetPortNames(), form.ComboBox1.Items.Cast(Of String)().ToArray())
            Assert.Equal(0, form.ComboBox1.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectOpensTheChosenPortAndDisconnectClosesIt()
        Using form = ShownForm()
            ' With nothing selected, Connect must leave the port closed.
            form.ComboBox1.SelectedIndex = -1
            form.Button1.PerformClick()
            Assert.False(form.SerialPort1.IsOpen)

            ChooseLoopback(form)
            form.Button1.PerformClick()
            Assert.True(form.SerialPort1.IsOpen)
            ' A second Connect while the port is open must keep it open.
            form.Button1.PerformClick()
            Assert.True(form.SerialPort1.IsOpen)
            Assert.Equal(LoopbackPort, form.SerialPort1.PortName)

            form.Button2.PerformClick()
            Assert.False(form.SerialPort1.IsOpen)
        End Using
    End Sub

    <Fact>
    Public Sub SendReceiveShowsTheReplyOnlyWhenConnected()
        Using form = ShownForm()
            form.TextBox1.Text = "hello"
            form.TextBox2.Text = "old"
            form.Button3.PerformClick()
            ' Sending while disconnected still clears the reply box.
            Assert.Equal("", form.TextBox2.Text)

            ChooseLoopback(form)
            form.Button1.PerformClick()
            form.TextBox2.Text = "old"
            form.Button3.PerformClick()
            Assert.Equal("", form.TextBox2.Text)
            ' The form sends "hello" followed by CrLf, so 5 + 2 = 7 bytes come back through the
            ' loopback.
            RaiseDataReceived(form.SerialPort1, 7)
            Assert.Equal("hello" & vbCrLf, form.TextBox2.Text)
            ' Disconnecting releases the port for the next test.
            form.Button2.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub ReplyIsJoinedUntilCrLfArrives()
        Using form = ShownForm()
            ChooseLoopback(form)
            form.Button1.PerformClick()
            ' Bytes written on the loopback port arrive back on the same port as a reply.
            form.SerialPort1.Write("ab")
            RaiseDataReceived(form.SerialPort1, 2)
            ' Without a CrLf, the partial reply must not be shown.
            Assert.Equal("", form.TextBox2.Text)
            form.SerialPort1.Write("c" & vbCrLf)
            RaiseDataReceived(form.SerialPort1, 3)
            ' "c" plus CrLf is 3 bytes, and the shown "abc" proves the earlier "ab" was kept and
            ' joined.
            Assert.Equal("abc" & vbCrLf, form.TextBox2.Text)
            form.Button2.PerformClick()
        End Using
    End Sub
End Class
