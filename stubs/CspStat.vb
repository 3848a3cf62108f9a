' Stand-in for the printer maker's status library (CspStat) and the printer behind it, which are
' not to be had here: one simulated printer per port number, with only the members Module1 calls.
Option Strict Off
Option Explicit On

Module CspStat

    Private Const STATUS_READY As Integer = &H10001
    Private Const STATUS_UPDATE_MODE As Integer = &H100001
    Private Const STATUS_ERROR As Integer = &H80000000
    Private Const STATUS_SYSTEM_ERROR As Integer = &H20002

    Private Class Printer
        Public Status As Integer = STATUS_READY
        Public Version As String = ""
        Public ColorVersion As String
        Public ColorChecksum As String
    End Class

    Private ReadOnly Printers As New Dictionary(Of Integer, Printer)

    ' A port number below 1 has no printer.
    Private Function Find(ByVal port As Integer) As Printer
        If port < 1 Then Return Nothing
        If Not Printers.ContainsKey(port) Then Printers(port) = New Printer
        Return Printers(port)
    End Function

    ' Hands a kept value to the caller and returns its length, or -1 when nothing is kept.
    Private Function Report(ByVal value As String, ByRef text As String) As Integer
        If value Is Nothing Then Return -1
        text = value
        Return value.Length
    End Function

    Public Function CvGetStatus(ByVal port As Integer) As Integer
        Dim p As Printer = Find(port)
        If p Is Nothing Then Return STATUS_ERROR
        Return p.Status
    End Function

    Public Function CvSetFirmwUpdateMode(ByVal port As Integer) As Integer
        Dim p As Printer = Find(port)
        If p Is Nothing Then Return 0
        p.Status = STATUS_UPDATE_MODE
        Return 1
    End Function

    ' The printer restarts with the new image: its version is the text at the image's start.
    Public Function SetFirmwDataWrite(ByVal port As Integer, ByVal data() As Byte, ByVal length As Integer) As Integer
        Dim p As Printer = Find(port)
        Dim n As Integer = 0
        If p Is Nothing OrElse p.Status <> STATUS_UPDATE_MODE Then Return 0
        If length Mod 32 <> 0 Then
            p.Status = STATUS_SYSTEM_ERROR
            Return 1
        End If
        Do While n < length AndAlso data(n) >= &H20
            n = n + 1
        Loop
        p.Version = System.Text.Encoding.ASCII.GetString(data, 0, n)
        p.Status = STATUS_READY
        Return 1
    End Function

    Public Function CvGetVersion(ByVal port As Integer, ByRef version As String) As Integer
        Dim p As Printer = Find(port)
        If p Is Nothing Then Return -1
        Return Report(p.Version, version)
    End Function

    Public Function CvSetColorDataClear(ByVal port As Integer) As Integer
        Dim p As Printer = Find(port)
        If p Is Nothing Then Return 0
        p.ColorVersion = Nothing
        p.ColorChecksum = Nothing
        Return 1
    End Function

    Public Function SetColorDataVersion(ByVal port As Integer, ByVal version As String, ByVal length As Integer) As Integer
        Dim p As Printer = Find(port)
        If p Is Nothing Then Return 0
        p.ColorVersion = Left(version, length)
        Return 1
    End Function

    ' The checksum is the sum of the table's bytes modulo &H10000, as four hex digits.
    Public Function SetColorDataWrite(ByVal port As Integer, ByVal data() As Byte, ByVal length As Integer) As Integer
        Dim p As Printer = Find(port)
        Dim sum As Integer = 0
        Dim idx As Integer
        If p Is Nothing OrElse length Mod 4 <> 0 Then Return 0
        For idx = 0 To length - 1
            sum = (sum + data(idx)) Mod &H10000
        Next
        p.ColorChecksum = sum.ToString("X4")
        Return 1
    End Function

    Public Function CvGetColorDataVersion(ByVal port As Integer, ByRef version As String) As Integer
        Dim p As Printer = Find(port)
        If p Is Nothing Then Return -1
        Return Report(p.ColorVersion, version)
    End Function

    Public Function CvGetColorDataChecksum(ByVal port As Integer, ByRef checksum As String) As Integer
        Dim p As Printer = Find(port)
        If p Is Nothing Then Return -1
        Return Report(p.ColorChecksum, checksum)
    End Function

End Module
