Public Class form1

    Const VendorID As Integer = &HAAAA       '43690
    Const ProductID As Integer = &HEF02      '61186

    Const BufferInSize As Short = 1          ' (size does not include a report ID byte)
    Const BufferOutSize As Short = 1
    ''' <summary>
    ''' An upper bound of 1 gives two bytes: index 0 ahead of the data and index 1 for the single
    ''' data byte.
    ''' </summary>
    Dim BufferIn(BufferInSize) As Byte
    Dim BufferOut(BufferOutSize) As Byte

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ConnectToHID(Me)
    End Sub
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        DisconnectFromHID()
    End Sub

    Public Sub OnPlugged(ByVal pHandle As Integer)

        ' Other HID devices also raise this event; only the board matching both IDs changes the
        ' display.
        If (hidGetVendorID(pHandle) = VendorID And hidGetProductID(pHandle) = ProductID) Then
            TextBox1.Text = "Device Attached!"
            TextBox2.Text = "!دستگاه متصل شد"
        End If
    End Sub

    Public Sub OnUnplugged(ByVal pHandle As Integer)

        If (hidGetVendorID(pHandle) = VendorID And hidGetProductID(pHandle) = ProductID) Then
            ' Read notifications are turned off here and back on in OnChanged.
            hidSetReadNotify(hidGetHandle(VendorID, ProductID), False)
            TextBox1.Text = "Device Not Attached!"
            TextBox2.Text = "!دستگاه جدا شد"
        End If
    End Sub

    Public Sub OnRead(ByVal pHandle As Integer)
        Dim ReceivedData As Byte

        ' A failed read leaves ReceivedData at 0, which falls to the Else branch and clears both
        ' boxes. The data byte is BufferIn(1), after index 0.
        If (hidRead(pHandle, BufferIn(0))) Then ReceivedData = BufferIn(1)

        '    The first byte reflects which, if any, switch is pressed
        '   the check box for the pressed switch is checked,
        '   otherwise, both boxes are unchecked.

        If ReceivedData = 1 Then
            SW1.Checked = True
            SW2.Checked = False
            Label1.Text = "SW1 Pressed"
        ElseIf ReceivedData = 2 Then
            SW1.Checked = False
            SW2.Checked = True
            Label1.Text = "SW2 Pressed"
        Else
            Label1.Text = "SW Status..."
            SW1.Checked = False
            SW2.Checked = False
        End If

        'Other boards could use the data differently.
    End Sub

    Private Sub LED1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LED1.CheckedChanged
        ' Mode codes 1 to 4 go in BufferOut(1); BufferOut(0) is never set and stays 0.
        ' CheckedChanged also fires when this button loses its check, so only a checked button
        ' sends its mode.
        BufferOut(1) = 1
        If LED1.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub

    Private Sub LED2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LED2.CheckedChanged
        BufferOut(1) = 2
        If LED2.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub

    Private Sub Flasher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Flasher.CheckedChanged
        BufferOut(1) = 3
        If Flasher.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub

    Private Sub LEDsOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LEDsOFF.CheckedChanged
        BufferOut(1) = 4
        If LEDsOFF.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub

    Public Sub OnChanged()
        hidSetReadNotify(hidGetHandle(VendorID, ProductID), True)
    End Sub

End Class
