Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents Picture5 As System.Windows.Forms.PictureBox
	Public WithEvents Picture6 As System.Windows.Forms.PictureBox
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Picture7 As System.Windows.Forms.PictureBox
	Public WithEvents Picture8 As System.Windows.Forms.PictureBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Picture9 As System.Windows.Forms.PictureBox
	Public WithEvents Picture10 As System.Windows.Forms.PictureBox
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Picture11 As System.Windows.Forms.PictureBox
	Public WithEvents Picture12 As System.Windows.Forms.PictureBox
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Picture13 As System.Windows.Forms.PictureBox
	Public WithEvents Picture14 As System.Windows.Forms.PictureBox
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents Picture2 As System.Windows.Forms.PictureBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Picture3 As System.Windows.Forms.PictureBox
	Public WithEvents Picture4 As System.Windows.Forms.PictureBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Picture16 As System.Windows.Forms.PictureBox
	Public WithEvents Picture15 As System.Windows.Forms.PictureBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Picture5 = New System.Windows.Forms.PictureBox
		Me.Picture6 = New System.Windows.Forms.PictureBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.Picture7 = New System.Windows.Forms.PictureBox
		Me.Picture8 = New System.Windows.Forms.PictureBox
		Me.Label13 = New System.Windows.Forms.Label
		Me.Picture9 = New System.Windows.Forms.PictureBox
		Me.Picture10 = New System.Windows.Forms.PictureBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.Picture11 = New System.Windows.Forms.PictureBox
		Me.Picture12 = New System.Windows.Forms.PictureBox
		Me.Label15 = New System.Windows.Forms.Label
		Me.Picture13 = New System.Windows.Forms.PictureBox
		Me.Picture14 = New System.Windows.Forms.PictureBox
		Me.Label16 = New System.Windows.Forms.Label
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.Picture2 = New System.Windows.Forms.PictureBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Picture3 = New System.Windows.Forms.PictureBox
		Me.Picture4 = New System.Windows.Forms.PictureBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Picture16 = New System.Windows.Forms.PictureBox
		Me.Picture15 = New System.Windows.Forms.PictureBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Printer Update"
		Me.ClientSize = New System.Drawing.Size(336, 308)
		Me.MaximizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Name = "Form1"
		Me.Picture5.Location = New System.Drawing.Point(12, 12)
		Me.Picture5.Size = New System.Drawing.Size(16, 16)
		Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture6.Location = New System.Drawing.Point(12, 12)
		Me.Picture6.Size = New System.Drawing.Size(16, 16)
		Me.Picture6.BackColor = System.Drawing.Color.Blue
		Me.Picture6.Visible = False
		Me.Label12.Location = New System.Drawing.Point(36, 12)
		Me.Label12.Size = New System.Drawing.Size(240, 16)
		Me.Label12.Text = "Read the firmware file"
		Me.Picture7.Location = New System.Drawing.Point(12, 36)
		Me.Picture7.Size = New System.Drawing.Size(16, 16)
		Me.Picture7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture8.Location = New System.Drawing.Point(12, 36)
		Me.Picture8.Size = New System.Drawing.Size(16, 16)
		Me.Picture8.BackColor = System.Drawing.Color.Blue
		Me.Picture8.Visible = False
		Me.Label13.Location = New System.Drawing.Point(36, 36)
		Me.Label13.Size = New System.Drawing.Size(240, 16)
		Me.Label13.Text = "Enter firmware update mode"
		Me.Picture9.Location = New System.Drawing.Point(12, 60)
		Me.Picture9.Size = New System.Drawing.Size(16, 16)
		Me.Picture9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture10.Location = New System.Drawing.Point(12, 60)
		Me.Picture10.Size = New System.Drawing.Size(16, 16)
		Me.Picture10.BackColor = System.Drawing.Color.Blue
		Me.Picture10.Visible = False
		Me.Label14.Location = New System.Drawing.Point(36, 60)
		Me.Label14.Size = New System.Drawing.Size(240, 16)
		Me.Label14.Text = "Write the firmware"
		Me.Picture11.Location = New System.Drawing.Point(12, 84)
		Me.Picture11.Size = New System.Drawing.Size(16, 16)
		Me.Picture11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture12.Location = New System.Drawing.Point(12, 84)
		Me.Picture12.Size = New System.Drawing.Size(16, 16)
		Me.Picture12.BackColor = System.Drawing.Color.Blue
		Me.Picture12.Visible = False
		Me.Label15.Location = New System.Drawing.Point(36, 84)
		Me.Label15.Size = New System.Drawing.Size(240, 16)
		Me.Label15.Text = "Restart and read the version"
		Me.Picture13.Location = New System.Drawing.Point(12, 108)
		Me.Picture13.Size = New System.Drawing.Size(16, 16)
		Me.Picture13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture14.Location = New System.Drawing.Point(12, 108)
		Me.Picture14.Size = New System.Drawing.Size(16, 16)
		Me.Picture14.BackColor = System.Drawing.Color.Blue
		Me.Picture14.Visible = False
		Me.Label16.Location = New System.Drawing.Point(36, 108)
		Me.Label16.Size = New System.Drawing.Size(240, 16)
		Me.Label16.Text = "Write the colour tables"
		Me.Picture1.Location = New System.Drawing.Point(12, 140)
		Me.Picture1.Size = New System.Drawing.Size(16, 16)
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture2.Location = New System.Drawing.Point(12, 140)
		Me.Picture2.Size = New System.Drawing.Size(16, 16)
		Me.Picture2.BackColor = System.Drawing.Color.Blue
		Me.Picture2.Visible = False
		Me.Label4.Location = New System.Drawing.Point(36, 140)
		Me.Label4.Size = New System.Drawing.Size(160, 16)
		Me.Text1.Location = New System.Drawing.Point(204, 138)
		Me.Text1.Size = New System.Drawing.Size(120, 20)
		Me.Text1.ReadOnly = True
		Me.Picture3.Location = New System.Drawing.Point(12, 166)
		Me.Picture3.Size = New System.Drawing.Size(16, 16)
		Me.Picture3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture4.Location = New System.Drawing.Point(12, 166)
		Me.Picture4.Size = New System.Drawing.Size(16, 16)
		Me.Picture4.BackColor = System.Drawing.Color.Blue
		Me.Picture4.Visible = False
		Me.Label5.Location = New System.Drawing.Point(36, 166)
		Me.Label5.Size = New System.Drawing.Size(160, 16)
		Me.Label6.Location = New System.Drawing.Point(204, 166)
		Me.Label6.Size = New System.Drawing.Size(120, 16)
		Me.Picture16.Location = New System.Drawing.Point(12, 192)
		Me.Picture16.Size = New System.Drawing.Size(16, 16)
		Me.Picture16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture15.Location = New System.Drawing.Point(12, 192)
		Me.Picture15.Size = New System.Drawing.Size(16, 16)
		Me.Picture15.BackColor = System.Drawing.Color.Blue
		Me.Picture15.Visible = False
		Me.Label11.Location = New System.Drawing.Point(36, 192)
		Me.Label11.Size = New System.Drawing.Size(160, 16)
		Me.Label18.Location = New System.Drawing.Point(204, 192)
		Me.Label18.Size = New System.Drawing.Size(120, 16)
		Me.ProgressBar1.Location = New System.Drawing.Point(12, 218)
		Me.ProgressBar1.Size = New System.Drawing.Size(312, 18)
		Me.Text5.Location = New System.Drawing.Point(12, 244)
		Me.Text5.Size = New System.Drawing.Size(312, 20)
		Me.Text5.ReadOnly = True
		Me.Command1.Location = New System.Drawing.Point(164, 274)
		Me.Command1.Size = New System.Drawing.Size(76, 24)
		Me.Command1.Text = "Start"
		Me.Command2.Location = New System.Drawing.Point(248, 274)
		Me.Command2.Size = New System.Drawing.Size(76, 24)
		Me.Command2.Text = "Close"
		Me.Controls.Add(Picture5)
		Me.Controls.Add(Picture6)
		Me.Controls.Add(Label12)
		Me.Controls.Add(Picture7)
		Me.Controls.Add(Picture8)
		Me.Controls.Add(Label13)
		Me.Controls.Add(Picture9)
		Me.Controls.Add(Picture10)
		Me.Controls.Add(Label14)
		Me.Controls.Add(Picture11)
		Me.Controls.Add(Picture12)
		Me.Controls.Add(Label15)
		Me.Controls.Add(Picture13)
		Me.Controls.Add(Picture14)
		Me.Controls.Add(Label16)
		Me.Controls.Add(Picture1)
		Me.Controls.Add(Picture2)
		Me.Controls.Add(Label4)
		Me.Controls.Add(Text1)
		Me.Controls.Add(Picture3)
		Me.Controls.Add(Picture4)
		Me.Controls.Add(Label5)
		Me.Controls.Add(Label6)
		Me.Controls.Add(Picture16)
		Me.Controls.Add(Picture15)
		Me.Controls.Add(Label11)
		Me.Controls.Add(Label18)
		Me.Controls.Add(ProgressBar1)
		Me.Controls.Add(Text5)
		Me.Controls.Add(Command1)
		Me.Controls.Add(Command2)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
