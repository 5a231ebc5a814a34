''' <summary>
''' Relays HID driver notifications to one form kept in module state. ConnectToHID must run before
''' any event arrives, because OnHIDEvent calls through HostForm. Plugged, Unplugged and Read pass
''' the device handle on, while Changed passes nothing. Any other event is ignored.
''' </summary>
Module HIDInterface

    Dim HostForm As form1

    ' Connects to the HID driver; its events reach the form through OnHIDEvent.
    Public Function ConnectToHID(ByVal pHostForm As form1) As Boolean
        HostForm = pHostForm
        Return hidConnect(AddressOf OnHIDEvent)
    End Function

    Public Sub DisconnectFromHID()
        hidDisconnect()
    End Sub

    Private Sub OnHIDEvent(ByVal pEvent As HIDEvent, ByVal pHandle As Integer)
        Select Case pEvent
            Case HIDEvent.Plugged
                HostForm.OnPlugged(pHandle)
            Case HIDEvent.Unplugged
                HostForm.OnUnplugged(pHandle)
            Case HIDEvent.Changed
                HostForm.OnChanged()
            Case HIDEvent.Read
                HostForm.OnRead(pHandle)
        End Select
    End Sub

End Module
