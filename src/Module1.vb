' Drives a printer update through CspStat on the port in CvPort and reports each stage on Form1.
' PRINTER_FW loads a firmware file, pads it to 32 bytes, puts the printer into update mode, writes
' the image, polls status until it settles and then reads the version. PRINTER_TBLW_ALL loads a
' colour table, pads it to 4 bytes, registers the file name as the table version, writes the table
' and reads back version and checksum. Matches are shown in blue and mismatches in red.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.FileSystem

Module Module1

	Private Const ESC As Short = &H1BS

	Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
	Public Declare Function StrToArry Lib "kernel32"  Alias "RtlMoveMemory"(ByRef Destination As Byte, ByVal Source As String, ByVal Length As Integer) As Integer


	Public CmpBuffer(16) As Byte

	''' <summary>
	''' Uploads the firmware file, waits for the printer to restart and shows the reported version.
	''' Returns False on an empty file, an error status, a failed firmware write or when the post-write
	''' wait runs out.
	''' </summary>
	Function PRINTER_FW(ByRef fname As String) As Boolean

		Dim buf(5000000) As Byte
		Dim len1, len2, len_pad As Integer
		Dim idx As Integer

		Dim fver As String = New String(vbNullChar, 255)
		Dim ret As Integer

		Form1.Label12.Font = Compatibility.VB6.FontChangeBold(Form1.Label12.Font, True)

		Form1.ProgressBar1.Value = 10
		System.Windows.Forms.Application.DoEvents()

		len2 = 0

		' Reads one byte per FileGet into buf, so len2 ends equal to LOF. The buffer holds at most
		' 5,000,001 bytes, at indices 0 to 5000000.
		FileOpen(1, My.Application.Info.DirectoryPath & "\" & fname, OpenMode.Binary, OpenAccess.Read)
		len1 = LOF(1)
		For idx = 0 To len1 - 1
			FileGet(1, buf(len2))
			len2 = len2 + 1
		Next idx
		FileClose(1)

		Form1.ProgressBar1.Value = 20
		System.Windows.Forms.Application.DoEvents()

		PRINTER_FW = True

		If len1 <> 0 Then
            '32byte アラインメント
            len_pad = (32 - len2 Mod 32) Mod 32
            For idx = len2 To len2 + len_pad - 1
                buf(idx) = 0
			Next 
			len2 = len2 + len_pad

			Form1.Picture5.Visible = False
			Form1.Picture6.Visible = True

			Form1.Label12.Font = Compatibility.VB6.FontChangeBold(Form1.Label12.Font, False)
			Form1.Label13.Font = Compatibility.VB6.FontChangeBold(Form1.Label13.Font, True)
			System.Windows.Forms.Application.DoEvents()

			' After update mode is requested, the loop polls once a second with no limit, waiting
			' for status &H100001 and returning False on &H80000000.
			Call CspStat.CvSetFirmwUpdateMode(CvPort)
			Call Sleep(4000)

			Do 
				Call Sleep(1000)
                ret = CspStat.CvGetStatus(CvPort)
                If ret = &H80000000 Then
                    PRINTER_FW = False
                    Exit Function
                End If
            Loop Until ret = &H100001

            Form1.ProgressBar1.Value = 30
			Form1.Picture7.Visible = False
			Form1.Picture8.Visible = True

			Form1.Label13.Font = Compatibility.VB6.FontChangeBold(Form1.Label13.Font, False)
			Form1.Label14.Font = Compatibility.VB6.FontChangeBold(Form1.Label14.Font, True)
			System.Windows.Forms.Application.DoEvents()

			' A nonzero result from SetFirmwDataWrite counts as success. Zero skips straight to
			' returning False.
			If CspStat.SetFirmwDataWrite(CvPort, buf, len2) <> 0 Then
				Call Sleep(1000)

				Form1.Picture9.Visible = False
				Form1.Picture10.Visible = True

				Form1.Label14.Font = Compatibility.VB6.FontChangeBold(Form1.Label14.Font, False)
				Form1.Label15.Font = Compatibility.VB6.FontChangeBold(Form1.Label15.Font, True)
				System.Windows.Forms.Application.DoEvents()

				Form1.ProgressBar1.Value = 40

				Call Sleep(15000)

				Form1.ProgressBar1.Value = 60
				System.Windows.Forms.Application.DoEvents()

				' idx is raised before each status read and the loop gives up once it reaches 10,
				' so at most nine reads are made, two seconds apart. The loop ends on any of the
				' four listed statuses.
				idx = 0

				Do 
					Call Sleep(2000)

					idx = idx + 1
					If idx >= 10 Then
                        PRINTER_FW = False
                        Exit Function
                    End If

                    ret = CspStat.CvGetStatus(CvPort)
					' Any status above &H20001 is fatal: a red message is shown, Command2 is
					' re-enabled and the result is False. Because ret is an Integer, &H80000000 is
					' negative and below &H20001, so that status keeps the loop polling.
					If ret > &H20001 And ret <> &H80000000 Then
                        Form1.Text5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                        Form1.Text5.Text = "** SYSTEM ERROR ** Turn off the Printer. "
                        Form1.Command2.Enabled = True
                        PRINTER_FW = False
                        System.Windows.Forms.Application.DoEvents()
                        Exit Function
                    End If

                Loop Until (ret = &H10001 Or ret = &H20001 Or ret = &H10008 Or ret = &H10010)

                ' CvGetVersion fills the 255-character null buffer and returns the length it used,
                ' so Left drops the trailing nulls. len1 is reused here for that length.
                len1 = CspStat.CvGetVersion(CvPort, fver)
				Form1.Text1.Text = Left(fver, len1)

				' OLE colours are BGR, so &HFF0000 is blue and &HFF is red. A version equal to
				' Label4 turns blue and swaps Picture1 for Picture2. A mismatch only turns the
				' text red and leaves the result True.
				If StrComp(Trim(Form1.Label4.Text), Trim(Form1.Text1.Text)) = 0 Then
                    Form1.Text1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
                    Form1.Picture1.Visible = False
                    Form1.Picture2.Visible = True
                Else
                    Form1.Text1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                End If
                Form1.Picture11.Visible = False
                Form1.Picture12.Visible = True

                Form1.Label15.Font = Compatibility.VB6.FontChangeBold(Form1.Label15.Font, False)
                Form1.Label16.Font = Compatibility.VB6.FontChangeBold(Form1.Label16.Font, True)

                Form1.ProgressBar1.Value = 80
                System.Windows.Forms.Application.DoEvents()
            Else
                PRINTER_FW = False
            End If
        Else
            MsgBox(fname & " File Not Opend")
            PRINTER_FW = False
        End If

    End Function

	''' <summary>
	''' The result is True only when the version registration and the table write both return
	''' nonzero and neither read-back returns a negative length; an empty file also gives False.
	''' </summary>
	Function PRINTER_TBLW_ALL(ByRef fname As String) As Boolean

		Dim buf(60000) As Byte
		Dim len1, len2 As Integer
		Dim len_pad As Integer
		Dim idx As Integer
		Dim sum1 As String
		Dim sum2 As String
		Dim tver As String = New String(vbNullChar, 255)
		Dim ret As Integer

		sum1 = New String(vbNullChar, 4)
		Dim len_SUML As Integer

		PRINTER_TBLW_ALL = True

        len2 = 0

		FileOpen(1, My.Application.Info.DirectoryPath & "\" & fname, OpenMode.Binary, OpenAccess.Read)
        Application.DoEvents()

        len1 = LOF(1)
		For idx = 0 To len1 - 1
			FileGet(1, buf(len2))
            len2 = len2 + 1
        Next idx
		FileClose(1)

		If len1 <> 0 Then
			' Zero-pads to a multiple of 4: 10 bytes give 10 Mod 4 = 2, so 2 bytes are added,
			' giving 12. An aligned length is left as it is.
			len_pad = len2 Mod 4
            If len_pad <> 0 Then
                len_pad = 4 - len_pad
                For idx = len2 To len2 + len_pad
                    buf(idx) = 0
                Next
                len2 = len2 + len_pad
            End If


            '色テーブルファイルのファイル名に、同じテーブルがあるかを判
            If StrComp(Trim(fname), Trim(Form1.Label5.Text)) = 0 Then

                'テーブルのバージョン同じに一度バージョンを登録してから。

                Call CspStat.CvSetColorDataClear(CvPort)

                Call Sleep(5000)

            End If

            ' The file name itself, at its full Len, is sent as the table version. That is why the
            ' read-back version is compared with the name text shown on the form.
            len_SUML = Len(fname)
            ' Each step is ANDed into the result, and the write still runs after a failed version
            ' call.
            PRINTER_TBLW_ALL = CspStat.SetColorDataVersion(CvPort, fname, len_SUML) <> 0

            'テーブル書き込み
            PRINTER_TBLW_ALL = PRINTER_TBLW_ALL And CspStat.SetColorDataWrite(CvPort, buf, len2) <> 0

            ' The branch matching Label5 reports into Label5, Label6 and Pictures 3 and 4, and
            ' stops the bar at 90. The other branch uses Label11, Label18 and Pictures 15 and 16,
            ' takes the bar to 100 and marks the last step done.
            If StrComp(Trim(fname), Trim(Form1.Label5.Text)) = 0 Then

                ' A negative length marks the label red and returns False at once. Otherwise the
                ' old label text, cut to the same length, is kept in sum2 and compared with the
                ' value just read.
                len_SUML = CspStat.CvGetColorDataVersion(CvPort, tver)
                If len_SUML < 0 Then
                    Form1.Label5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                    PRINTER_TBLW_ALL = False
                    Exit Function
                Else
                    sum2 = Left(Form1.Label5.Text, len_SUML)
                    Form1.Label5.Text = Left(tver, len_SUML)

                    If StrComp(Trim(Form1.Label5.Text), Trim(sum2)) <> 0 Then
                        Form1.Label5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)

                    End If

                End If

                'check sum
                len_SUML = CspStat.CvGetColorDataChecksum(CvPort, tver)
                If len_SUML < 0 Then
                    Form1.Label5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                    PRINTER_TBLW_ALL = False
                    Exit Function
                Else
                    ' Checksum text is capped at four characters. A match turns Label6 blue and
                    ' swaps Picture3 for Picture4, while a mismatch only turns it red.
                    If len_SUML > 4 Then len_SUML = 4

                    sum2 = Left(Form1.Label6.Text, len_SUML)
                    Form1.Label6.Text = Left(tver, len_SUML)
                    Form1.Label6.Enabled = True

                    If StrComp(Trim(Form1.Label6.Text), Trim(sum2)) = 0 Then
                        Form1.Label6.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
                        Form1.Picture3.Visible = False
                        Form1.Picture4.Visible = True
                    Else
                        Form1.Label6.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                    End If

                End If
                Form1.ProgressBar1.Value = 90

            Else

                len_SUML = CspStat.CvGetColorDataVersion(CvPort, tver)
                If len_SUML < 0 Then
                    Form1.Label11.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                    PRINTER_TBLW_ALL = False
                    Exit Function
                Else
                    sum2 = Left(Form1.Label11.Text, len_SUML)
                    Form1.Label11.Text = Left(tver, len_SUML)

                    If StrComp(Trim(Form1.Label11.Text), Trim(sum2)) <> 0 Then
                        Form1.Label11.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)

                    End If

                End If


                'check sum
                len_SUML = CspStat.CvGetColorDataChecksum(CvPort, tver)
                If len_SUML < 0 Then
                    Form1.Label11.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                    PRINTER_TBLW_ALL = False
                    Exit Function
                Else
                    If len_SUML > 4 Then len_SUML = 4

                    sum2 = Left(Form1.Label18.Text, len_SUML)
                    Form1.Label18.Text = Left(tver, len_SUML)
                    Form1.Label18.Enabled = True

                    If StrComp(Trim(Form1.Label18.Text), Trim(sum2)) = 0 Then
                        Form1.Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
                        Form1.Picture16.Visible = False
                        Form1.Picture15.Visible = True
                    Else
                        Form1.Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFS)
                    End If

                End If

                Form1.ProgressBar1.Value = 100

                Form1.Picture13.Visible = False
                Form1.Picture14.Visible = True

                Form1.Label16.Font = Compatibility.VB6.FontChangeBold(Form1.Label16.Font, False)

            End If
            System.Windows.Forms.Application.DoEvents()

        Else
            MsgBox(fname & " File Not Opend")
            PRINTER_TBLW_ALL = False
        End If

    End Function
End Module
