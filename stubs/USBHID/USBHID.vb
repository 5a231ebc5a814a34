' Stand-in for the USB HID driver DLL and the board it talks to, neither of which can be had here.
' The bus is a folder (HID_BUS, else hidbus under the temp folder); a board is a file named VVVV_PPPP
' holding its input data byte, and the last command sent to it is written to VVVV_PPPP.out.

Public Enum HIDEvent
    Plugged
    Unplugged
    Changed
    Read
End Enum

Public Delegate Sub HIDNotify(ByVal pEvent As HIDEvent, ByVal pHandle As Integer)

Public Module HIDDriver

    Private Class Board
        Public Name As String
        Public Handle As Integer
        Public VendorID As Integer
        Public ProductID As Integer
        Public Data As Byte
        Public ReadNotify As Boolean
    End Class

    Private Declare Function memcpy Lib "libc" Alias "memcpy" (ByRef pDest As Byte, ByRef pSource As Byte, ByVal pCount As IntPtr) As IntPtr

    Const ReportSize As Integer = 2               ' report ID and one data byte
    Dim BoardName As New Regex("^([0-9A-Fa-f]{4})_([0-9A-Fa-f]{4})$")
    Dim Boards As New List(Of Board)
    Dim LastHandle As Integer
    Dim BusFolder As String
    Dim Notify As HIDNotify
    Dim WithEvents ScanTimer As System.Windows.Forms.Timer

    Public Function hidConnect(ByVal pNotify As HIDNotify) As Boolean
        BusFolder = Environment.GetEnvironmentVariable("HID_BUS")
        If String.IsNullOrEmpty(BusFolder) Then BusFolder = Path.Combine(Path.GetTempPath(), "hidbus")
        Directory.CreateDirectory(BusFolder)
        Notify = pNotify
        ScanTimer = New System.Windows.Forms.Timer With {.Interval = 100}
        ScanTimer.Start()
        Return True
    End Function

    Public Function hidDisconnect() As Boolean
        If ScanTimer IsNot Nothing Then ScanTimer.Dispose()
        ScanTimer = Nothing
        Boards.Clear()
        Return True
    End Function

    Public Function hidGetHandle(ByVal pVendorID As Integer, ByVal pProductID As Integer) As Integer
        Dim Found = FindBoard(pVendorID, pProductID)
        Return If(Found Is Nothing, 0, Found.Handle)
    End Function

    Public Function hidGetVendorID(ByVal pHandle As Integer) As Integer
        Dim Found = FindBoard(pHandle)
        Return If(Found Is Nothing, 0, Found.VendorID)
    End Function

    Public Function hidGetProductID(ByVal pHandle As Integer) As Integer
        Dim Found = FindBoard(pHandle)
        Return If(Found Is Nothing, 0, Found.ProductID)
    End Function

    Public Sub hidSetReadNotify(ByVal pHandle As Integer, ByVal pValue As Boolean)
        Dim Found = FindBoard(pHandle)
        If Found IsNot Nothing Then Found.ReadNotify = pValue
    End Sub

    ' pData is the first byte of the caller's report buffer; the report is copied to and from it
    ' as a native driver would through a pointer.
    Public Function hidRead(ByVal pHandle As Integer, ByRef pData As Byte) As Boolean
        Dim Found = FindBoard(pHandle)
        If Found Is Nothing Then Return False
        Dim Report() As Byte = {0, Found.Data}
        memcpy(pData, Report(0), New IntPtr(ReportSize))
        Return True
    End Function

    Public Function hidWriteEx(ByVal pVendorID As Integer, ByVal pProductID As Integer, ByRef pData As Byte) As Boolean
        Dim Found = FindBoard(pVendorID, pProductID)
        If Found Is Nothing Then Return False
        Dim Report(ReportSize - 1) As Byte
        memcpy(Report(0), pData, New IntPtr(ReportSize))
        File.WriteAllBytes(Path.Combine(BusFolder, Found.Name & ".out"), {Report(1)})
        Return True
    End Function

    Private Function FindBoard(ByVal pVendorID As Integer, ByVal pProductID As Integer) As Board
        Return Boards.Find(Function(b) b.VendorID = pVendorID AndAlso b.ProductID = pProductID)
    End Function

    Private Function FindBoard(ByVal pHandle As Integer) As Board
        Return Boards.Find(Function(b) b.Handle = pHandle)
    End Function

    Private Function ReadData(ByVal pName As String) As Byte
        Dim Bytes() As Byte = File.ReadAllBytes(Path.Combine(BusFolder, pName))
        Return If(Bytes.Length = 0, CByte(0), Bytes(0))
    End Function

    ' One scan of the bus: boards whose file went are unplugged, new files are plugged, and a
    ' changed data byte raises Read for a board with read events on.
    Private Sub ScanTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ScanTimer.Tick
        Dim Names As New List(Of String)
        For Each FilePath In Directory.GetFiles(BusFolder)
            If BoardName.IsMatch(Path.GetFileName(FilePath)) Then Names.Add(Path.GetFileName(FilePath))
        Next
        Dim Changed As Boolean = False
        For Each Gone In Boards.FindAll(Function(b) Not Names.Contains(b.Name))
            Notify(HIDEvent.Unplugged, Gone.Handle)
            Boards.Remove(Gone)
            Changed = True
        Next
        For Each Name In Names
            Dim Found = Boards.Find(Function(b) b.Name = Name)
            Dim Data As Byte
            Try
                Data = ReadData(Name)
            Catch ex As IOException
                Continue For                      ' the file went after the listing: the next scan unplugs it
            End Try
            If Found Is Nothing Then
                Dim IDs = BoardName.Match(Name).Groups
                LastHandle += 1
                Found = New Board With {.Name = Name, .Handle = LastHandle, .Data = Data,
                    .VendorID = Convert.ToInt32(IDs(1).Value, 16), .ProductID = Convert.ToInt32(IDs(2).Value, 16)}
                Boards.Add(Found)
                Notify(HIDEvent.Plugged, Found.Handle)
                Changed = True
            ElseIf Data <> Found.Data Then
                Found.Data = Data
                If Found.ReadNotify Then Notify(HIDEvent.Read, Found.Handle)
            End If
        Next
        If Changed Then Notify(HIDEvent.Changed, 0)
    End Sub

End Module
