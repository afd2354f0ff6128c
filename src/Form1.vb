''' <summary>
''' Maintains the question bank in the Access table perguntas for one subject, switching between
''' register, view, delete and edit modes picked in ComboBox1. The mode in modo decides what
''' Label8_Click does (insert, delete with renumbering, or update) and whether
''' NumericUpDown2_ValueChanged loads the chosen question into the fields. The disable flag keeps
''' the question fields from taking focus and pins NumericUpDown1 to the last loaded correct answer.
''' proxperg supplies the next free question number. Finishing writes the question count to
''' dadosprova and copies the database file.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' The database file is expected in the application's startup folder, since the path is built
    ''' from Application.StartupPath.
    ''' </summary>
    Dim Constring As String = "provider=Microsoft.ACE.OLEDB.12.0;Password="""";User ID=Admin;Data Source = " & Application.StartupPath & "\RandomDB.accdb"
    ''' <summary>
    ''' One connection is shared by every handler, and each opens it, runs a command and closes it;
    ''' opening it while it is already open would throw.
    ''' </summary>
    Dim DBCon As OleDb.OleDbConnection = New OleDb.OleDbConnection(Constring)
    ''' <summary>
    ''' Shared reader field used by proxperg and NumericUpDown2_ValueChanged, each reading it before
    ''' closing the connection.
    ''' </summary>
    Dim dr As OleDb.OleDbDataReader
    ''' <summary>
    ''' True in view and delete modes, where focus handlers push focus to Label1 and NumericUpDown1
    ''' is snapped back to alterOKlido.
    ''' </summary>
    Dim disable As Boolean = False
    ''' <summary>
    ''' 1 = register, 2 = view, 3 = delete, 4 = edit; set by ComboBox1 and read by Label8_Click and
    ''' the NumericUpDown2 handlers.
    ''' </summary>
    Dim modo As Integer = 1
    ''' <summary>
    ''' numproxperg holds the next free question number after proxperg; alterOKlido holds the last
    ''' correct-answer value loaded.
    ''' </summary>
    Dim numproxperg As Integer = 1
    Dim alterOKlido As Integer = 1
    ''' <summary>
    ''' Cleared again by resetlabels.
    ''' </summary>
    Dim check As Boolean = False
    ''' <summary>
    ''' Read from Form2 once, when this form's fields are initialised, and used as the key of the
    ''' dadosprova row updated on finishing.
    ''' </summary>
    Dim materia As String = Form2.materia

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Text = "Cadastrar perguntas"
        resetlabels()
        modo = 1
        GroupBox2.Text = "Confirma cadastro?"
        NumericUpDown2.ReadOnly = True
        GroupBox2.Visible = True
        ' proxperg runs last so NumericUpDown2 shows the first free number after resetlabels has
        ' set it to 1.
        proxperg()
    End Sub

    ''' <summary>
    ''' Each branch calls resetlabels while modo still holds the previous mode, so the
    ''' NumericUpDown2 change it causes is handled under that old mode.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "Cadastrar perguntas" Then
            resetlabels()
            modo = 1
            TextBox1.Clear()
            GroupBox2.Text = "Confirma cadastro?"
            disable = False
            NumericUpDown2.ReadOnly = True
            GroupBox2.Visible = True
            proxperg()
        ElseIf ComboBox1.Text = "Consultar perguntas" Then
            resetlabels()
            modo = 2
            ' The instruction text stays in TextBox1 until a question is loaded over it.
            TextBox1.Text = "Selecione o número da questão acima;"
            GroupBox2.Text = ""
            disable = True
            NumericUpDown2.ReadOnly = False
            ' View mode has nothing to confirm, so the confirmation box is hidden.
            GroupBox2.Visible = False

        ElseIf ComboBox1.Text = "Excluir perguntas" Then
            resetlabels()
            modo = 3
            TextBox1.Text = "Selecione o número da questão que deseja excluir acima;"
            GroupBox2.Text = "Tem certeza?"
            ' Fields stay locked so only the question number can be chosen before deleting.
            disable = True
            NumericUpDown2.ReadOnly = False
            GroupBox2.Visible = True

        ElseIf ComboBox1.Text = "Alterar perguntas" Then
            resetlabels()
            modo = 4
            TextBox1.Text = "Selecione o número da questão que deseja alterar acima;"
            GroupBox2.Text = "Confirmar alteração?"
            ' Unlike view and delete, the loaded fields stay editable so changes can be saved.
            disable = False
            NumericUpDown2.ReadOnly = False
            GroupBox2.Visible = True

        ElseIf ComboBox1.Text = "Finalizar prova" Then
            ' check stops proxperg from changing the displayed question number; only the count
            ' numproxperg - 1 is needed here.
            check = True
            proxperg()
            ' With questions 1–12 stored, proxperg leaves numproxperg at 13, so 12 is shown and
            ' written to Npergunta.
            If MessageBox.Show("Deseja finalizar a prova? atualmente há " & (numproxperg - 1) & " questões cadastradas.", "Atenção", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim updtdadosprova As String = "UPDATE dadosprova SET Npergunta=@Npergunta WHERE materia=@materia"
                Dim CmdUpdate = New OleDb.OleDbCommand(updtdadosprova, DBCon)
                CmdUpdate.Parameters.AddWithValue("@Npergunta", (numproxperg - 1))
                ' If() replaces Nothing so the parameter always has a value.
                CmdUpdate.Parameters.AddWithValue("@materia", If(materia, ""))
                Try
                    DBCon.Open()
                    CmdUpdate.ExecuteNonQuery()
                    ' The connection is closed before the copy so this form is not holding the
                    ' database file open.
                    DBCon.Close()
                    IO.Directory.CreateDirectory("C:\data")
                    ' Overwrite is True, so a copy from an earlier run is replaced.
                    IO.File.Copy(Application.StartupPath & "\RandomDB.accdb", "C:\data\data.accdb", True)
                    MessageBox.Show("Prova finalizada.", "Completo")
                    Form3.Show()
                    Me.Hide()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    DBCon.Close()
                End Try
            End If
        End If

    End Sub
#Region "Reset Funcs"

    ''' <summary>
    ''' Setting the NumericUpDown values fires their ValueChanged handlers; the text boxes are
    ''' cleared afterwards, so text from any lookup that change triggers is wiped.
    ''' </summary>
    Sub resetlabels()
        NumericUpDown1.Value = 1
        NumericUpDown2.Value = 1
        TextBox1.Clear()
        TextBox2.Clear()
        TextBox3.Clear()
        TextBox4.Clear()
        TextBox5.Clear()
        TextBox6.Clear()
        numproxperg = 1
        alterOKlido = 1
        check = False
    End Sub

    ''' <summary>
    ''' Finds the first free question number by probing IDperg = 1, 2, 3 … until a lookup returns no
    ''' row, leaving it in numproxperg. The count of questions is therefore numproxperg - 1 only
    ''' while numbers run from 1 with no gaps; five questions 1–5 give numproxperg = 6. Probing stops
    ''' at 100 with a message.
    ''' </summary>
    Sub proxperg()
        numproxperg = 1
        Dim confirm As Boolean = True
        While confirm = True
            Dim searchforpergunta As String = "SELECT * FROM perguntas WHERE IDperg=" & numproxperg
            Dim Cmd = New OleDb.OleDbCommand(searchforpergunta, DBCon)
            Try
                DBCon.Open()
                dr = Cmd.ExecuteReader
                If dr.HasRows Then

                    While dr.Read()
                        ' The counter moves up once per matching row, so each pass either finds
                        ' the current number and tries the next, or finds none and stops.
                        If dr("IDperg") = numproxperg Then
                            ' The limit is checked before incrementing, so with question 100
                            ' present numproxperg stays 100 and NumericUpDown2 is not updated.
                            If numproxperg = 100 Then
                                MessageBox.Show("Limite de perguntas atingido")
                                DBCon.Close()
                                Exit Sub
                            End If
                            numproxperg = numproxperg + 1
                        End If
                    End While
                Else
                    ' The first number with no row is the free one.
                    confirm = False
                End If
                DBCon.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                DBCon.Close()
                ' On a database error probing stops and numproxperg keeps the last number reached.
                confirm = False
            End Try
        End While
        ' With check set, callers only want numproxperg, so the displayed question number is left as the
        ' user chose it.
        If check = False Then
            NumericUpDown2.Value = numproxperg
        End If
    End Sub
#End Region

    ''' <summary>
    ''' TextBox6 is not in this list, so it still takes focus in the locked modes.
    ''' </summary>
    Private Sub TextBox_GotFocus(sender As Object, e As System.EventArgs) Handles TextBox1.GotFocus, TextBox2.GotFocus, TextBox3.GotFocus, _
    TextBox4.GotFocus, TextBox5.GotFocus
        If disable = True Then
            Label1.Focus()
        End If
    End Sub

    Private Sub NumericUpDown1_GotFocus(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.GotFocus
        If disable = True Then
            Label1.Focus()
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If disable = True Then
            ' Assigning the same value inside the handler raises no further ValueChanged, so this
            ' does not loop.
            NumericUpDown1.Value = alterOKlido
        End If
    End Sub

    Private Sub NumericUpDown2_GotFocus(sender As System.Object, e As System.EventArgs) Handles NumericUpDown2.GotFocus
        ' Together with ReadOnly this keeps the register-mode number from being changed by
        ' keyboard or focus.
        If modo = 1 Then
            Label1.Focus()
        End If
    End Sub

    Private Sub NumericUpDown2_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        If modo = 1 Then
            ' In register mode any change is undone, keeping the number at the first free one.
            NumericUpDown2.Value = numproxperg
        Else
            ' The Decimal value of NumericUpDown2 is concatenated into the SQL as the question
            ' number.
            Dim searchforpergunta As String = "SELECT * FROM perguntas WHERE IDperg=" & NumericUpDown2.Value
            Dim Cmd = New OleDb.OleDbCommand(searchforpergunta, DBCon)
            Try
                DBCon.Open()
                dr = Cmd.ExecuteReader
                If dr.HasRows Then
                    While dr.Read()
                        If dr("IDperg") = NumericUpDown2.Value Then
                            TextBox1.Text = dr("pergunta")
                            TextBox6.Text = dr("pontos")
                            NumericUpDown1.Value = dr("alterOK")
                            alterOKlido = NumericUpDown1.Value
                            ' While disable is set, the ValueChanged handler snaps NumericUpDown1
                            ' back to alterOKlido, so the assignment above is undone. Clearing disable
                            ' briefly lets the stored correct answer stick, and alterOKlido records it.
                            If disable = True Then
                                disable = False
                                NumericUpDown1.Value = dr("alterOK")
                                alterOKlido = NumericUpDown1.Value
                                disable = True
                            End If
                            TextBox2.Text = dr("alter1")
                            TextBox3.Text = dr("alter2")
                            TextBox4.Text = dr("alter3")
                            TextBox5.Text = dr("alter4")
                        End If
                    End While

                Else
                    TextBox1.Text = ""
                    TextBox6.Text = ""
                    ' alterOKlido is set before NumericUpDown1 so that, under disable, the
                    ' snap-back also lands on 1.
                    alterOKlido = 1
                    NumericUpDown1.Value = 1
                    TextBox2.Text = ""
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    TextBox5.Text = ""
                End If
                DBCon.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                DBCon.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Label8 is the confirm action for the current mode; view mode (2) has no case and does
    ''' nothing.
    ''' </summary>
    Private Sub Label8_Click(sender As System.Object, e As System.EventArgs) Handles Label8.Click
        Select Case modo

            Case 1 'Cadastrar
                ' Checks run in order (points present, points numeric, question text), and the
                ' first failure focuses its field and stops.
                If TextBox6.Text = "" Then
                    MessageBox.Show("Atribua um valor para a pergunta.", "Atenção")
                    TextBox6.Focus()
                    Exit Sub
                End If
                If IsNumeric(TextBox6.Text) = False Then
                    MessageBox.Show("O valor da pergunta deve ser numérico.", "Atenção")
                    TextBox6.Focus()
                    Exit Sub
                End If
                If TextBox1.Text = "" Then
                    MessageBox.Show("O campo de pergunta não deve estar em branco.", "Atenção")
                    TextBox1.Focus()
                    Exit Sub
                End If
                Dim formdata As String = "INSERT INTO perguntas (IDperg, pergunta, pontos, alterOK, alter1, alter2, alter3, alter4) VALUES (@IDperg, @pergunta, @pontos, @alterOK, @alter1, @alter2, @alter3, @alter4)"
                Dim Cmd = New OleDb.OleDbCommand(formdata, DBCon)
                ' OleDb binds parameters by position, so these must be added in the same order as
                ' the placeholders in the INSERT.
                Cmd.Parameters.AddWithValue("@IDperg", NumericUpDown2.Text)
                Cmd.Parameters.AddWithValue("@pergunta", TextBox1.Text)
                Cmd.Parameters.AddWithValue("@pontos", TextBox6.Text)
                Cmd.Parameters.AddWithValue("@alterOK", NumericUpDown1.Text)
                Cmd.Parameters.AddWithValue("@alter1", TextBox2.Text)
                Cmd.Parameters.AddWithValue("@alter2", TextBox3.Text)
                Cmd.Parameters.AddWithValue("@alter3", TextBox4.Text)
                Cmd.Parameters.AddWithValue("@alter4", TextBox5.Text)
                Try
                    DBCon.Open()
                    Cmd.ExecuteNonQuery()
                    DBCon.Close()
                    MessageBox.Show("Pergunta #" & NumericUpDown2.Text & " adicionada", "Informação", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    resetlabels()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    DBCon.Close()
                End Try
                ' Runs whether or not the insert succeeded, moving NumericUpDown2 to the next free
                ' number.
                proxperg()
            Case 3 'Excluir
                ' check keeps proxperg from moving NumericUpDown2 off the question being deleted,
                ' while still computing numproxperg - 1 as the last question number.
                check = True
                proxperg()
                ' Questions 1–8 with 3 selected give numproxperg 9, so the message names 8, which
                ' is renumbered to 3 below and keeps numbers contiguous for proxperg.
                If MessageBox.Show("Deseja mesmo excluir a pergunta? A pergunta " & (numproxperg - 1) & " tomará o lugar desta.", "Atenção", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    Dim deleteperg As String = "DELETE FROM perguntas WHERE IDperg=" & NumericUpDown2.Value
                    Dim cmd1 = New OleDb.OleDbCommand(deleteperg, DBCon)
                    Dim excluidas As Integer = 0
                    Try
                        DBCon.Open()
                        excluidas = cmd1.ExecuteNonQuery()
                        DBCon.Close()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        DBCon.Close()
                    End Try
                    ' If no row matched, renumbering is skipped.
                    If excluidas = 0 Then Exit Sub
                Else
                    Exit Sub
                End If
                ' When the deleted question was itself the last one, this UPDATE finds no row and
                ' nothing is renumbered.
                Dim updtperg As String = "UPDATE perguntas SET IDperg=@IDperg WHERE IDperg=" & numproxperg - 1
                Dim cmd2 = New OleDb.OleDbCommand(updtperg, DBCon)
                Try
                    DBCon.Open()
                    cmd2.Parameters.AddWithValue("@IDperg", NumericUpDown2.Value)
                    cmd2.ExecuteNonQuery()
                    DBCon.Close()
                    MessageBox.Show("Pergunta excluída.", "ATENÇÃO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    resetlabels()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    DBCon.Close()
                End Try

            Case 4 'Atualizar
                If MessageBox.Show("Confirmar alterações?", "Atenção", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    ' IDperg is not changed; the row is matched by the number shown in
                    ' NumericUpDown2.
                    Dim updteperg As String = "UPDATE perguntas SET pergunta=@pergunta, pontos=@pontos, alterOK=@alterOK, alter1=@alter1, alter2=@alter2, alter3=@alter3, alter4=@alter4 WHERE IDperg =" & NumericUpDown2.Value
                    Dim Cmd = New OleDb.OleDbCommand(updteperg, DBCon)
                    Cmd.Parameters.AddWithValue("@pergunta", TextBox1.Text)
                    Cmd.Parameters.AddWithValue("@pontos", TextBox6.Text)
                    Cmd.Parameters.AddWithValue("@alterOK", NumericUpDown1.Text)
                    Cmd.Parameters.AddWithValue("@alter1", TextBox2.Text)
                    Cmd.Parameters.AddWithValue("@alter2", TextBox3.Text)
                    Cmd.Parameters.AddWithValue("@alter3", TextBox4.Text)
                    Cmd.Parameters.AddWithValue("@alter4", TextBox5.Text)
                    Try
                        DBCon.Open()
                        Dim alteradas As Integer = Cmd.ExecuteNonQuery()
                        DBCon.Close()
                        ' No question with that number means no rows changed, and it returns
                        ' without a message or reset.
                        If alteradas = 0 Then Exit Sub
                        MessageBox.Show("Dados alterados.", "ATENÇÃO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        resetlabels()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        DBCon.Close()
                    End Try
                End If

        End Select
    End Sub

End Class
