Public Class form1
    Const VendorID As Integer = &HAAAA   'Vendor ID
    Const ProductID As Integer = &HEF02  'Product ID
    Const BufferInSize As Short = 1      'In buffer size
    Const BufferOutSize As Short = 8     'Out buffer size of 9. the first byte must be 0 because this is the report ID.
    ''' <summary>
    ''' VB sizes arrays by upper bound, so this holds 2 bytes and BufferOut holds 9, with index 0
    ''' for the report ID.
    ''' </summary>
    Dim BufferIn(BufferInSize) As Byte   'Declare an In buffer for buffer with added single byte for Report ID. this is vital!!!
    Dim BufferOut(BufferOutSize) As Byte 'Declare an Out buffer for buffer with added single byte for Report ID. this is vital!!!

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnectToHID(Me)                 'Connect to the device with vid and pid
    End Sub

    'Callback Form Closed Event
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        DisconnectFromHID()              'Disconnect from the device
    End Sub
    'callback for Plug
    Sub OnPlugged(ByVal pHandle As Integer)
        ' And does not short-circuit, so both ID lookups always run.
        If ((hidGetVendorID(pHandle) = VendorID) And (hidGetProductID(pHandle) = ProductID)) Then
            TextBox1.Text = "Device Attached!"
            ' TextBox2 is set right-to-left for this Persian text.
            TextBox2.Text = "دستگاه متصل شد!"
        End If
    End Sub
    'callback for UnPlugged
    Sub OnUnplugged(ByVal pHandle As Integer)
        If ((hidGetVendorID(pHandle) = VendorID) And (hidGetProductID(pHandle) = ProductID)) Then
            ' Read notification is turned off here and back on in OnChanged.
            hidSetReadNotify(hidGetHandle(VendorID, ProductID), False)
            TextBox1.Text = "Device Not Attached!"
            TextBox2.Text = "دستگاه جدا شد!"
        End If
    End Sub
    'Control LED1
    Private Sub LED1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LED1.CheckedChanged
        ' Only index 1 is ever set, so BufferOut(0) stays 0 as the report ID. Unchecking also
        ' raises CheckedChanged, so only the option being checked sends its command.
        BufferOut(1) = 1
        If LED1.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub
    'Control LED2
    Private Sub LED2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LED2.CheckedChanged
        BufferOut(1) = 2
        If LED2.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub
    'Control Flasher
    Private Sub Flasher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Flasher.CheckedChanged
        BufferOut(1) = 3
        If Flasher.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub
    'Control LEDsOFF
    Private Sub LEDsOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LEDsOFF.CheckedChanged
        BufferOut(1) = 4
        If LEDsOFF.Checked Then hidWriteEx(VendorID, ProductID, BufferOut(0))
    End Sub

    'callback for Changed
    Sub OnChanged()
        hidSetReadNotify(hidGetHandle(VendorID, ProductID), True)
    End Sub


End Class
