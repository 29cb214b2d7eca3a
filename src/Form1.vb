''' <summary>
''' A small serial terminal: the user types a port name and opens it, Send writes the text box
''' contents, and a timer polls for incoming data and appends it to the Received box. The ASCII
''' check box sets ascii_true, which the poll handler reads to show data either as text or as
''' dash-separated hex bytes.
''' </summary>
Public Class Form1
    Inherits Form

    Friend Port_Name As New TextBox With {.Dock = DockStyle.Top}
    Friend WithEvents Open_Port As New Button With {.Text = "Open", .Dock = DockStyle.Top}
    Friend WithEvents Ascii As New CheckBox With {.Text = "ASCII", .Checked = True, .Dock = DockStyle.Top}
    Friend Received As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill}
    Friend To_Send As New TextBox With {.Dock = DockStyle.Bottom}
    Friend WithEvents Send As New Button With {.Text = "Send", .Dock = DockStyle.Bottom}
    Friend WithEvents Poll As New Timer With {.Enabled = True}

    Public Sub New()
        ' Code page 28591 maps each byte 0 to 255 to one character and back, so the hex view
        ' recovers the exact bytes received.
        _port.Encoding = System.Text.Encoding.GetEncoding(28591)
        Controls.AddRange({Received, To_Send, Send, Ascii, Open_Port, Port_Name})
    End Sub

    Private Sub Open_Port_Click() Handles Open_Port.Click
        Try
            _port.Close()
            _port.PortName = Port_Name.Text
            _port.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Ascii_CheckedChanged() Handles Ascii.CheckedChanged
        ascii_true = Ascii.Checked
    End Sub

    Private Sub Send_Click() Handles Send.Click
        Try
            _port.Write(To_Send.Text)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Poll_Tick() Handles Poll.Tick
        If _port.IsOpen AndAlso _port.BytesToRead > 0 Then
            in_data = _port.ReadExisting()
            ' In hex mode, incoming bytes 41 FF are shown as "41-FF ", and the trailing space
            ' separates successive reads.
            Received.AppendText(If(ascii_true, in_data, BitConverter.ToString(_port.Encoding.GetBytes(in_data)) & " "))
        End If
    End Sub

End Class
