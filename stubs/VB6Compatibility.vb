' Stand-in for the VB6 compatibility library, which is not to be had here: only the member that
' Module1 calls.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Module FontSupport

        ' Returns the font with Bold set or cleared.
        Public Function FontChangeBold(ByVal CurrentFont As System.Drawing.Font, ByVal Bold As Boolean) As System.Drawing.Font
            If Bold Then
                Return New System.Drawing.Font(CurrentFont, CurrentFont.Style Or System.Drawing.FontStyle.Bold)
            End If
            Return New System.Drawing.Font(CurrentFont, CurrentFont.Style And Not System.Drawing.FontStyle.Bold)
        End Function

    End Module

End Namespace
