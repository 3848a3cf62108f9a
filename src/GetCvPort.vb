' Looks up the port name of a named Windows printer through the spooler API, and holds the printer
' list and port state shared with the other modules. GetPortName opens the printer and asks
' GetPrinter at level 5 for the buffer size it needs. It then fetches the block into unmanaged
' memory, maps it onto PRINTER_INFO_5 and decodes the port string as Shift_JIS. A name is returned
' only when the bidirectional bit is set and the offline bit is clear; otherwise the result is an
' empty string.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices


Module GetCvPort

    <DllImport("winspool.drv", EntryPoint:="GetPrinter", SetLastError:=True)>
    Private Function GetPrinter(ByVal hPrinter As IntPtr, ByVal dwLevel As Integer, ByVal pPrinter As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer) As Boolean
    End Function

    '指定プリンタに該当する ポート名 を返します。
    <DllImport("winspool.drv", EntryPoint:="OpenPrinter", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Function OpenPrinter(ByVal pPrinterName As String, ByRef hPrinter As IntPtr, ByVal pDefault As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="ClosePrinter", SetLastError:=True)>
    Private Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function

    Private Const PRINTER_ATTRIBUTE_DEFAULT As Integer = 4
    Private Const PRINTER_ATTRIBUTE_ENABLE_BIDI As Integer = &H800 'Enable/Disablebidirectionalprinting supported with Windows 95/98
    Private Const PRINTER_ATTRIBUTE_WORK_OFFLINE As Integer = &H400


    ''' <summary>
    ''' Field order and types must match the native level-5 block, because PtrToStructure copies it
    ''' by position. The two IntPtr fields point at strings that GetPrinter stores inside the same
    ''' buffer, so they are read before that buffer is freed.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure PRINTER_INFO_5

        Public pPrinterName As IntPtr          ' プリンタ名
        Public pPortName As IntPtr             ' ポート名
        Public Attributes As Integer          '  プリンタ属性ビットフィールド (PRINTER_ 属性 _*)
        Public DeviceNotSelectedTimeout As Integer   ' デバイス非選択タイムアウト (ミリ秒単位)
        Public TransmissionRetryTimeout As Integer   ' 伝送再試行タイムアウト (ミリ秒単位)

    End Structure


    Public Declare Function lstrlen Lib "kernel32.dll" Alias "lstrlenA" (ByVal lpString As IntPtr) As Integer

    'Print定義
    Public Const PRN_NUM_MAX As Long = 128

    ''' <summary>
    ''' Holds indices 0 to PRN_NUM_MAX, which is 129 slots. PrinterNum gives how many are filled,
    ''' and Printeridx the one chosen in the port-setting form, or -1 when there are none.
    ''' </summary>
    Public PrinterName(PRN_NUM_MAX) As String
    Public PrinterNum As Short
    Public Printeridx As Short

    Public CvPort As Integer

    Public Function GetPortName(ByRef strPrinterDeviceName As String) As String
        Dim pi5 As PRINTER_INFO_5
        Dim lpMem As IntPtr, hPrinter As IntPtr
        Dim byteBuff() As Byte
        Dim i As Integer
        Dim ret As String

        ' OpenPrinter でポート名は取得できないため,
        ' GetPrinter よりPortName("LPT1" 等)を取得する
        If OpenPrinter(strPrinterDeviceName, hPrinter, IntPtr.Zero) Then
        Else
            ' A failed open throws here, before the Try, so no close is attempted for a handle
            ' that was never obtained.
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If

        Const dwLevel = 5    '取得データのレベル(5)
        Dim pPrinter As IntPtr          '(出力)プリンタ情報構造体へのポインタ
        Dim cbBuf As Integer = 0        '(入力)プリンタ情報構造体のサイズ
        Dim pcbNeeded As Integer = 0    '(出力)必要な構造体のサイズ


        Try
            ' The first call passes no buffer and a size of zero only to learn the required size
            ' in pcbNeeded. Its Boolean result is ignored, because GetPrinter cannot succeed
            ' without a buffer.
            GetPrinter(hPrinter, dwLevel, IntPtr.Zero, cbBuf, pcbNeeded)   '構造体デーサイズの取得

            If pcbNeeded > 0 Then
            Else
                Throw New Exception("error!")   '失敗したら例外をスロー
            End If

            lpMem = Marshal.AllocHGlobal(pcbNeeded)

            '構造体データの取得と構造体へのセット
            If GetPrinter(hPrinter, dwLevel, lpMem, pcbNeeded, i) Then
            Else
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If

            pi5 = CType(Marshal.PtrToStructure(lpMem, GetType(PRINTER_INFO_5)), PRINTER_INFO_5)

            If (pi5.Attributes And PRINTER_ATTRIBUTE_ENABLE_BIDI) = PRINTER_ATTRIBUTE_ENABLE_BIDI And (pi5.Attributes And PRINTER_ATTRIBUTE_WORK_OFFLINE) = 0 Then

                i = lstrlen(pi5.pPortName)
                ReDim byteBuff(i - 1)

                Marshal.Copy(pi5.pPortName, byteBuff, 0, i)


                ret = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(byteBuff)

            Else
                ret = ""
            End If

        Finally

            'プリンターハンドルのクローズ
            ClosePrinter(hPrinter)
            Marshal.FreeHGlobal(lpMem)
        End Try

        GetPortName = ret

    End Function
End Module
