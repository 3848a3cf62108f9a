Option Strict Off
Option Explicit On

' The modules hold shared state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each test. The constructor starts the answering timer, and
''' Dispose drops the default form instances so that the next Open creates a fresh Form1.
''' </summary>
Public Class UpdaterTests
    Implements IDisposable

    ''' <summary>
    ''' FromOle reads the value in BGR order, so &amp;HFF0000 is blue and &amp;HFF is red.
    ''' </summary>
    Private Shared ReadOnly Blue As Color = ColorTranslator.FromOle(&HFF0000)
    Private Shared ReadOnly Red As Color = ColorTranslator.FromOle(&HFF)
    ''' <summary>
    ''' Counts each visible form the timer closes that is neither Form1 nor the Port Setting dialog.
    ''' </summary>
    Private Messages As Integer
    Private Pick As Integer
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread's message loop. It therefore also fires while
    ''' ShowDialog blocks Form1_Load, which is how the modal dialog gets answered.
    ''' </summary>
    Private ReadOnly Answer As New Timer With {.Interval = 100}

    ' Lists the printers for the spooler stand-in.
    Private Shared Sub Spool(ByVal printers As String)
        ' Each line holds a printer name, its port and an attributes value, separated by tabs. The
        ' file's path is published through the SPOOLER_PRINTERS environment variable.
        Dim list As String = Path.Combine(Path.GetTempPath(), "spooler-printers.txt")
        File.WriteAllText(list, printers)
        Environment.SetEnvironmentVariable("SPOOLER_PRINTERS", list)
    End Sub

    ' Chooses the printer at Pick in the Port Setting dialog and closes any message box.
    Public Sub New()
        AddHandler Answer.Tick,
            Sub()
                ' The open forms are copied to an array first, because closing a form inside the
                ' loop would change the collection being enumerated.
                For Each f As Object In Application.OpenForms.Cast(Of Form).ToArray()
                    If TypeOf f Is Global.Project1.frmPortSetting AndAlso f.Visible Then
                        ' f is an Object, so with Option Strict Off the Combo1 and Command1
                        ' members are bound late.
                        f.Combo1.SelectedIndex = Pick
                        f.Command1.PerformClick()
                    ElseIf Not TypeOf f Is Global.Project1.Form1 AndAlso f.Visible Then
                        Messages += 1
                        f.Close()
                    End If
                Next
            End Sub
        Answer.Start()
    End Sub

    ' Opens Form1 as the program does.
    Private Function Open(ByVal printers As String, Optional ByVal pick As Integer = 0) As Global.Project1.Form1
        Spool(printers)
        ' Pick must be set before Show, because Show raises Load, and Load opens the dialog and
        ' waits on it.
        Me.Pick = pick
        Open = Global.Project1.My.MyProject.Forms.Form1
        Open.Show()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Answer.Dispose()
        ' Clearing the default instances makes the next access to My.Forms create new forms
        ' instead of reusing disposed ones.
        Global.Project1.My.MyProject.Forms.Form1 = Nothing
        Global.Project1.My.MyProject.Forms.frmPortSetting = Nothing
    End Sub

    <Fact>
    Public Sub StartShowsTheSettingsAndResolvesTheChosenPrintersPort()
        ' Pick 1 chooses Studio B on USB003, so CvPort becomes 3. The attribute 0x800 is the same
        ' number as 2048, written in hex.
        Dim main As Global.Project1.Form1 = Open("Studio A" & vbTab & "USB001" & vbTab & "2048" & vbLf & "Studio B" & vbTab & "USB003" & vbTab & "0x800" & vbLf, 1)

        Assert.Equal(0, Messages)
        Assert.True(main.Visible)
        Assert.Equal("V2.10", main.Label4.Text)
        Assert.Equal("COLOR1.TBL", main.Label5.Text)
        Assert.Equal("1238", main.Label18.Text)
        Assert.Equal(2, PrinterNum)
        Assert.Equal("Studio B", PrinterName(1))
        Assert.Equal(1, Printeridx)
        Assert.Equal(3, CvPort)
    End Sub

    ' No printer at all, or one that is offline: Form1 says so and ends.
    <Theory>
    <InlineData("")>
    <InlineData("Studio" & vbTab & "USB002" & vbTab & "0xC00")>
    Public Sub StartWithoutAReachablePrinterSaysSoAndEnds(ByVal printers As String)
        ' An empty list leaves Printeridx at -1. A single offline printer is picked at index 0,
        ' but its port name is empty, so each case gives exactly one message.
        Dim main As Global.Project1.Form1 = Open(printers)

        Assert.Equal(1, Messages)
        Assert.True(main.IsDisposed)
        Assert.Equal(If(printers = "", -1, 0), Printeridx)
    End Sub

    ' A port name only for a bidirectional printer that works online.
    <Theory>
    <InlineData("2048", "USB001")>
    <InlineData("0xC00", "")>
    <InlineData("0", "")>
    Public Sub GetPortNameNeedsBidirectionalOnline(ByVal attributes As String, ByVal expected As String)
        Spool("Studio" & vbTab & "USB001" & vbTab & attributes)

        ' 0xC00 is 0x800 with 0x400 added, and that case yields no port, just as 0 does.
        Assert.Equal(expected, GetPortName("Studio"))
        ' A name the list does not contain raises a Win32Exception instead of returning an empty
        ' string.
        Assert.Throws(Of System.ComponentModel.Win32Exception)(Function() GetPortName("Unknown"))
    End Sub

    ' The firmware file of the settings is 57 bytes: it is sent padded to 64.
    <Fact>
    Public Sub StartUpdatesTheFirmwareAndBothColourTables()
        Dim main As Global.Project1.Form1 = Open("Studio" & vbTab & "USB001" & vbTab & "2048")

        main.Command1.PerformClick()

        Assert.Equal("V2.10", main.Text1.Text)
        Assert.Equal(Blue, main.Text1.ForeColor)
        Assert.Equal("COLOR1.TBL", main.Label5.Text)
        Assert.Equal("1237", main.Label6.Text)
        Assert.Equal(Blue, main.Label6.ForeColor)
        Assert.Equal("1238", main.Label18.Text)
        Assert.Equal(Blue, main.Label18.ForeColor)
        Assert.Equal(100, main.ProgressBar1.Value)
        Assert.Equal("The update is complete.", main.Text5.Text)
        Assert.False(main.Command1.Enabled)
        Assert.True(main.Command2.Enabled)

        main.Command2.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub OtherFirmwareVersionIsShownRed()
        Dim main As Global.Project1.Form1 = Open("Studio" & vbTab & "USB001" & vbTab & "2048")
        ' The expected version is changed so that the printer's V2.10 no longer matches.
        ' PRINTER_FW still returns True: a mismatch is shown in red, not treated as a failure.
        main.Label4.Text = "V2.11"

        Assert.True(PRINTER_FW("FIRMWARE.BIN"))
        Assert.Equal("V2.10", main.Text1.Text)
        Assert.Equal(Red, main.Text1.ForeColor)
        Assert.False(main.Picture2.Visible)
    End Sub

    <Fact>
    Public Sub OtherColourTableChecksumIsShownRed()
        Dim main As Global.Project1.Form1 = Open("Studio" & vbTab & "USB001" & vbTab & "2048")
        Dim table As String = main.Label5.Text
        ' With the expected checksum set to 1238, the printer's 1237 is written back into Label6
        ' and shown in red.
        main.Label6.Text = "1238"

        Assert.True(PRINTER_TBLW_ALL(table))
        Assert.Equal("1237", main.Label6.Text)
        Assert.Equal(Red, main.Label6.ForeColor)
        Assert.False(main.Picture4.Visible)
    End Sub

    <Fact>
    Public Sub FirmwareUpdateEndsOnAPortWithoutPrinter()
        ' Port 0 is set without calling Open, so the step fails before Text1 is ever filled.
        CvPort = 0

        Assert.False(PRINTER_FW("FIRMWARE.BIN"))
        Assert.Equal("", Global.Project1.My.MyProject.Forms.Form1.Text1.Text)
    End Sub

    ' An empty file is said and ends the update.
    <Fact>
    Public Sub EmptyFileEndsTheUpdate()
        Open("Studio" & vbTab & "USB001" & vbTab & "2048")
        ' The empty file is written in the directory given by Info.DirectoryPath.
        File.WriteAllBytes(Path.Combine(Global.Project1.My.MyProject.Application.Info.DirectoryPath, "EMPTY.BIN"), New Byte() {})

        Assert.False(PRINTER_FW("EMPTY.BIN"))
        Assert.False(PRINTER_TBLW_ALL("EMPTY.BIN"))
        ' Each of the two calls accounts for one closed message.
        Assert.Equal(2, Messages)
    End Sub
End Class
