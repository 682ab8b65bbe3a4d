''' <summary>
''' A serial-port terminal: on load the combo box lists the available port names, the connect button
''' opens the chosen port and the send button writes TextBox1's text with a CRLF appended. Received
''' text is appended to a shared buffer, guarded by a lock, on the serial worker thread. Once that
''' buffer holds a CRLF, the whole buffer is marshalled to the UI thread and shown in TextBox2.
''' </summary>
Public Class Form1

    Private ComPort As String
    ''' <summary>
    ''' Holds text received since the last send, so a reply split across several DataReceived events
    ''' is joined before it is shown.
    ''' </summary>
    Private RecvDataBuff As String
    Private RecvDataLock As New Object
    Private Delegate Sub Delegate_RcvDataToText(ByVal data As String)

    'フォームロード
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'コンボボックスの初期設定
        Dim PortNames As String()
        PortNames = System.IO.Ports.SerialPort.GetPortNames
        ComboBox1.Items.Clear()
        For Each PortName As String In PortNames
            ComboBox1.Items.Add(PortName)
        Next
        If ComboBox1.Items.Count > 0 Then
            ' With no ports found nothing is selected, so the connect button does nothing.
            ComboBox1.SelectedIndex = 0
        End If
    End Sub

    '接続ボタン押下時
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.SelectedItem Is Nothing Then
            Exit Sub
        End If
        'セット
        ComPort = ComboBox1.SelectedItem.ToString
        ' Closing first allows switching ports, since PortName cannot be changed while the port is
        ' open.
        SerialPort1.Close()
        SerialPort1.PortName = ComPort
        Try
            'シリアルポートオープン
            SerialPort1.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '切断ボタン押下時
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'シリアルポートクローズ
        SerialPort1.Close()
    End Sub

    '送受信ボタン押下時
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox2.Text = ""
        SyncLock RecvDataLock
            RecvDataBuff = ""
        End SyncLock
        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If
        ' The CRLF matches the terminator that the receive handler waits for.
        SerialPort1.Write(TextBox1.Text & vbCrLf)

    End Sub
    '受信イベント処理
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        Dim args(0) As Object

        If SerialPort1.IsOpen = False Then
            Exit Sub
        End If

        SyncLock RecvDataLock
            RecvDataBuff = RecvDataBuff & _
                SerialPort1.ReadExisting
        End SyncLock

        '終端文字列(CRLF)を受信完了と判断
        If InStr(RecvDataBuff, vbCrLf) = 0 Then
            ' If "OK" and then CRLF arrive in two events, the first exits here and the second
            ' shows "OK" with the CRLF.
            Exit Sub
        End If

        ' The buffer is not cleared here, so later data keeps appending until the next send.
        args(0) = RecvDataBuff
        ' DataReceived runs on a worker thread, so the text box is updated through BeginInvoke on
        ' the UI thread, which does not wait for it while closing the port waits for this handler.
        BeginInvoke(New Delegate_RcvDataToText(AddressOf subRcvDataToText), args)

    End Sub

    Private Sub subRcvDataToText(ByVal data As String)
        '受信結果をテキストボックスへ渡す
        If IsNothing(data) = False Then
            TextBox2.Text = data
        End If

    End Sub

End Class
