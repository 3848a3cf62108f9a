' Lets the user pick a printer from the shared PrinterName list. Load fills Combo1 with the first
' PrinterNum names and preselects the first, and the OK click stores the chosen index in
' Printeridx. With no printers, -1 is stored and the form closes at once.
Option Strict Off
Option Explicit On

Friend Class frmPortSetting
	Inherits System.Windows.Forms.Form
	Const Title As String = "Port Setting"

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Printeridx = Combo1.SelectedIndex
        Me.Close()
    End Sub

    Private Sub frmPortSetting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim idx As Short

        With Combo1
            .Items.Clear()
            For idx = 0 To PrinterNum - 1
                .Items.Add(PrinterName(idx))
            Next
            If PrinterNum > 0 Then
                .SelectedIndex = 0
            Else
                Printeridx = -1
                Me.Close()
            End If
        End With
    End Sub
End Class
