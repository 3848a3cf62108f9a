Option Strict Off
Option Explicit On

Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Declares the spooler's EnumPrinters entry point. With SetLastError set, the Win32 error of a
	''' failed call can be read afterwards through Marshal.GetLastWin32Error. ListPrinters calls it
	''' twice: once to size the buffer and once to fill it.
	''' </summary>
	<DllImport("winspool.drv", EntryPoint:="EnumPrinters", SetLastError:=True)>
	Private Shared Function EnumPrinters(ByVal Flags As Integer, ByVal Name As String, ByVal Level As Integer, ByVal pPrinterEnum As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Boolean
	End Function

	''' <summary>
	''' The two flags are ORed so that one enumeration returns both local printers and network
	''' printer connections.
	''' </summary>
	Private Const PRINTER_ENUM_LOCAL As Integer = 2
	Private Const PRINTER_ENUM_CONNECTIONS As Integer = 4

	''' <summary>
	''' Set from the settings in Form1_Load and read only by Command1_Click.
	''' </summary>
	Private FirmwareFile As String

	''' <summary>
	''' The order matters. The settings fill the labels first, then the printers are listed, then
	''' the modal dialog must leave Printeridx set, and only then is the port resolved. Label5 and
	''' Label11 also serve as data, because their text is passed on later as the table names.
	''' </summary>
	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim settings As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
		Dim port As String

		FirmwareFile = settings("FirmwareFile")
		Label4.Text = settings("FirmwareVersion")
		Label5.Text = settings("ColorTable1")
		Label6.Text = settings("ColorTable1Checksum")
		Label11.Text = settings("ColorTable2")
		Label18.Text = settings("ColorTable2Checksum")

		ListPrinters()
		' ShowDialog blocks until the dialog closes, so Printeridx is read only after the choice
		' is made. A value of -1 means nothing was chosen.
		frmPortSetting.ShowDialog()
		If Printeridx = -1 Then
			MsgBox("No printer is installed or selected.")
			' Close inside Load does not stop the handler, so Exit Sub is needed to keep the port
			' lookup from running.
			Me.Close()
			Exit Sub
		End If

		port = GetPortName(PrinterName(Printeridx))
		If port = "" Then
			MsgBox("The printer cannot be reached: turn on its bidirectional support and set it to work online.")
			Me.Close()
			Exit Sub
		End If
		' The port number follows the three-letter prefix (USB001 -> 1, LPT2 -> 2).
		CvPort = Val(Mid(port, 4))
	End Sub

	' Lists the spooler's printers into PrinterName and PrinterNum.
	Private Sub ListPrinters()
		Dim needed, returned, idx As Integer
		Dim buf As IntPtr
		Dim pi5 As PRINTER_INFO_5

		PrinterNum = 0
		' This sizing call passes no buffer, so it only reports the byte count in needed, and its
		' result is ignored. A needed of zero leaves PrinterNum at 0.
		EnumPrinters(PRINTER_ENUM_LOCAL Or PRINTER_ENUM_CONNECTIONS, Nothing, 5, IntPtr.Zero, 0, needed, returned)
		If needed = 0 Then Exit Sub

		buf = Marshal.AllocHGlobal(needed)
		Try
			' needed serves both as the buffer size passed in and as the count written back.
			If EnumPrinters(PRINTER_ENUM_LOCAL Or PRINTER_ENUM_CONNECTIONS, Nothing, 5, buf, needed, needed, returned) Then
				' The count is capped at PRN_NUM_MAX, so at most that many names are copied even
				' when the spooler returns more.
				PrinterNum = Math.Min(returned, PRN_NUM_MAX)
				For idx = 0 To PrinterNum - 1
					' The records lie back to back at the start of the buffer. Each name is a
					' pointer into that same buffer, so it must be copied out before FreeHGlobal.
					pi5 = CType(Marshal.PtrToStructure(IntPtr.Add(buf, idx * Marshal.SizeOf(GetType(PRINTER_INFO_5))), GetType(PRINTER_INFO_5)), PRINTER_INFO_5)
					PrinterName(idx) = Marshal.PtrToStringAnsi(pi5.pPrinterName)
				Next
			End If
		Finally
			' Runs even if marshalling throws, so the buffer is freed on every path after
			' allocation.
			Marshal.FreeHGlobal(buf)
		End Try
	End Sub

	' Firmware first, then colour table 1 and colour table 2, each only if the one before
	' succeeded. fname is ByRef, so the table names are passed in a variable.
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim table As String

		' Command1 stays disabled after the run, whether it succeeded or not. Only Command2 is
		' re-enabled, so the update can be started once per session.
		Command1.Enabled = False
		Command2.Enabled = False
		If PRINTER_FW(FirmwareFile) Then
			table = Label5.Text
			If PRINTER_TBLW_ALL(table) Then
				table = Label11.Text
				If PRINTER_TBLW_ALL(table) Then
					' Reached only when the firmware step and both table steps each return True.
					Text5.Text = "The update is complete."
				End If
			End If
		End If
		Command2.Enabled = True
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
End Class
