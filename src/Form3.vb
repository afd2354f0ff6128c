Public Class Form3
    ''' <summary>
    ''' Form1 is hidden by the time this form shows, so closing this form closes Form1 and ends the
    ''' program.
    ''' </summary>
    Private Sub Form3_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Form1.Close()
    End Sub
End Class
