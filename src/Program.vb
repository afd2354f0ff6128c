Module Program
    ''' <summary>
    ''' Asks for the exam's subject in Form2, then opens Form1, which reads Form2.materia when it is
    ''' created.
    ''' </summary>
    <STAThread()> _
    Sub Main()
        If Form2.ShowDialog() = DialogResult.OK Then
            Application.Run(Form1)
        End If
    End Sub
End Module
