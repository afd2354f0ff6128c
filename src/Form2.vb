Public Class Form2
    Dim Constring As String = "provider=Microsoft.ACE.OLEDB.12.0;Password="""";User ID=Admin;Data Source = " & Application.StartupPath & "\RandomDB.accdb"
    Dim DBCon As OleDb.OleDbConnection = New OleDb.OleDbConnection(Constring)
    ''' <summary>
    ''' The exam's subject, read by Form1 when it is created.
    ''' </summary>
    Public materia As String

    ''' <summary>
    ''' Label2 is the confirm button: it keeps the subject, makes its dadosprova row when there is
    ''' none and closes the dialog with OK.
    ''' </summary>
    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click
        If TextBox1.Text = "" Then
            MessageBox.Show("Digite a matéria da prova.", "Atenção")
            TextBox1.Focus()
            Exit Sub
        End If
        materia = TextBox1.Text
        Dim Cmd = New OleDb.OleDbCommand("SELECT * FROM dadosprova WHERE materia=@materia", DBCon)
        Cmd.Parameters.AddWithValue("@materia", materia)
        Dim CmdInsert = New OleDb.OleDbCommand("INSERT INTO dadosprova (materia, Npergunta) VALUES (@materia, @Npergunta)", DBCon)
        CmdInsert.Parameters.AddWithValue("@materia", materia)
        CmdInsert.Parameters.AddWithValue("@Npergunta", 0)
        Try
            DBCon.Open()
            If Cmd.ExecuteReader.HasRows = False Then
                CmdInsert.ExecuteNonQuery()
            End If
            DBCon.Close()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            DBCon.Close()
        End Try
    End Sub
End Class
