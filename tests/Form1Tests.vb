Imports System.IO.Ports
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The test needs a linked pair of virtual serial ports at /tmp/ttyV0 and /tmp/ttyV1, so that bytes
''' written on one can be read on the other.
''' </summary>
Public Class Form1Tests

    Private Shared Sub Wait()
        ' The pause gives data time to cross the port pair, and DoEvents then runs any pending
        ' timer ticks that read into Received.
        Thread.Sleep(300)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Sends_and_shows_text_and_hex()
        Dim form As New Lordatia.Form1 With {.Visible = True}
        Using device As New SerialPort("/tmp/ttyV1")
            device.Open()
            form.Port_Name.Text = "/tmp/ttyV0"
            form.Open_Port.PerformClick()
            form.To_Send.Text = "hi"
            form.Send.PerformClick()
            Wait()
            Assert.Equal("hi", device.ReadExisting())
            device.Write("ok")
            Wait()
            Assert.Equal("ok", form.Received.Text)
            form.Ascii.Checked = False
            device.Write(New Byte() {&H41, &HFF}, 0, 2)
            Wait()
            ' After ASCII is unchecked, the two bytes are appended as hex after the earlier text.
            Assert.Equal("ok41-FF ", form.Received.Text)
        End Using
    End Sub

End Class
