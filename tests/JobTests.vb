''' <summary>
''' Each job run through the program's own default instances, on a fresh copy of the database.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' The same file that Form2's connection string names, so this class's own queries and the
    ''' program see one database.
    ''' </summary>
    Private ReadOnly db As String = Path.Combine(Application.StartupPath, "RandomDB.accdb")

    ''' <summary>
    ''' Lays a fresh database with questions 1 to seeded (question n: "Pergunta n", n points, correct
    ''' alternative n Mod 4 + 1, alternatives a to d) and drops the forms of an earlier test.
    ''' </summary>
    Private Sub Reset(seeded As Integer)
        ' Overwriting the file drops every row and trigger an earlier test left behind.
        File.Copy(Path.Combine(Application.StartupPath, "clean.accdb"), db, True)
        For n = 1 To seeded
            ' Values bind to the ? marks in order, so question 2 becomes (2, "Pergunta 2", 2, 3,
            ' 'a', 'b', 'c', 'd'), the row the other tests expect back.
            Query("INSERT INTO perguntas VALUES (?, ?, ?, ?, 'a', 'b', 'c', 'd')", n, "Pergunta " & n, n, n Mod 4 + 1)
        Next
        ' With the default instances cleared, the next access to each form builds a new one, so
        ' Form1 reads the subject set in this test.
        MyProject.Forms.Form1 = Nothing
        MyProject.Forms.Form2 = Nothing
        MyProject.Forms.Form3 = Nothing
    End Sub

    ''' <summary>
    ''' As Sub Main does: the subject "História" is confirmed in Form2, then Form1 is shown.
    ''' </summary>
    Private Function Start(Optional seeded As Integer = 0) As Admin.Form1
        Reset(seeded)
        ' Form2 is never shown: pressing Label2 only stores the subject, adds its dadosprova row
        ' and sets DialogResult.
        MyProject.Forms.Form2.TextBox1.Text = "História"
        Press(MyProject.Forms.Form2.Label2)
        ' Building the delegate creates Form1; any box it opens while it shows is answered OK.
        Answer(DialogResult.OK, AddressOf MyProject.Forms.Form1.Show)
        Return MyProject.Forms.Form1
    End Function

    Private Sub Press(label As Label)
        ' Label has no PerformClick, so the protected OnClick is called to raise Click and run the
        ' form's own handler.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(label, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs action, answering each modal form (a MessageBox) that it opens; returns their captions.
    ''' atSecond, if given, runs when the second one opens: it ends a fault that would else repeat.
    ''' </summary>
    Private Function Answer(result As DialogResult, action As Action, Optional atSecond As Action = Nothing) As String()
        Dim captions As New List(Of String)
        ' A Windows Forms timer ticks only while messages are pumped, and a modal box runs its own
        ' message loop, so the tick fires while the box waits.
        Using timer As New Timer With {.Interval = 20}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                                           ' A box whose DialogResult is already set is closing;
                                           ' skipping it keeps each box from being counted twice.
                                           If f.Modal AndAlso f.DialogResult = DialogResult.None Then
                                               captions.Add(f.Text)
                                               ' atSecond runs before the second box is answered,
                                               ' so the fix is in place when the code that opened
                                               ' the box goes on.
                                               If captions.Count = 2 AndAlso atSecond IsNot Nothing Then atSecond()
                                               f.DialogResult = result
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return captions.ToArray()
    End Function

    ''' <summary>
    ''' Runs sql on the program's database with values bound to its ? in order; returns the rows.
    ''' </summary>
    Private Function Query(sql As String, ParamArray values As Object()) As List(Of Object())
        Dim rows As New List(Of Object())
        ' This connection is separate from the program's own, so changes made here reach the
        ' program only through the file.
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & db), cmd As New Mono.Data.Sqlite.SqliteCommand(sql, con)
            For Each value In values
                cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = value})
            Next
            con.Open()
            Using reader = cmd.ExecuteReader()
                While reader.Read()
                    ' Integer columns come back as Long and the points column as Double, hence the
                    ' 0L and 2.0 in the expected rows.
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    rows.Add(row)
                End While
            End Using
        End Using
        Return rows
    End Function

    <Fact>
    Public Sub Start_OpensForm2ThenForm1ToRegisterTheNextFreeNumber()
        Reset(2)
        Dim seen As String = Nothing
        ' Main blocks, first in Form2's ShowDialog and then in Application.Run, so only timer
        ' ticks can act on the forms while it runs.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                                           If TypeOf f Is Admin.Form2 AndAlso f.Visible Then
                                               CType(f, Admin.Form2).TextBox1.Text = "História"
                                               Press(CType(f, Admin.Form2).Label2)
                                           ElseIf TypeOf f Is Admin.Form1 AndAlso f.Visible Then
                                               ' With questions 1 and 2 seeded, Form1 opens in
                                               ' register mode on number 3; closing it ends
                                               ' Application.Run and so Main.
                                               seen = CType(f, Admin.Form1).ComboBox1.Text & " " & CType(f, Admin.Form1).NumericUpDown2.Value
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            Admin.Program.Main()
        End Using
        ' seen stays Nothing if Form1 never became visible.
        Assert.Equal("Cadastrar perguntas 3", seen)
    End Sub

    <Fact>
    Public Sub Subject_EmptyIsRefused_ASubjectIsKeptWithOneDadosprovaRow()
        Reset(0)
        Dim f = MyProject.Forms.Form2
        ' An empty subject gives one "Atenção" box, leaves the dialog open and writes nothing.
        Assert.Equal({"Atenção"}, Answer(DialogResult.OK, Sub() Press(f.Label2)))
        Assert.Equal(DialogResult.None, f.DialogResult)
        Assert.Empty(Query("SELECT * FROM dadosprova"))
        f.TextBox1.Text = "História"
        Press(f.Label2)
        ' The second press finds the row already there, so the table still holds exactly one row
        ' for the subject.
        Press(f.Label2)
        Assert.Equal(DialogResult.OK, f.DialogResult)
        Assert.Equal("História", f.materia)
        Assert.Equal({New Object() {"História", 0L}}, Query("SELECT * FROM dadosprova"))
    End Sub

    <Fact>
    Public Sub Register_SavesEachQuestionUnderTheNextNumber()
        Dim f = Start()
        For n = 1 To 2
            f.TextBox1.Text = "Pergunta " & n
            f.TextBox2.Text = "a"
            f.TextBox3.Text = "b"
            f.TextBox4.Text = "c"
            f.TextBox5.Text = "d"
            f.NumericUpDown1.Value = n Mod 4 + 1
            ' The Integer n is turned into text; it becomes the question's points.
            f.TextBox6.Text = n
            ' Each save opens one "Informação" box and advances the number, so after two saves the
            ' next free number is 3.
            Assert.Equal({"Informação"}, Answer(DialogResult.OK, Sub() Press(f.Label8)))
        Next
        Assert.Equal(3, f.NumericUpDown2.Value)
        Assert.Equal({New Object() {1L, "Pergunta 1", 1.0, 2L, "a", "b", "c", "d"}, New Object() {2L, "Pergunta 2", 2.0, 3L, "a", "b", "c", "d"}},
                     Query("SELECT * FROM perguntas ORDER BY IDperg"))
    End Sub

    <Fact>
    Public Sub Register_RefusesEmptyOrNonNumericPointsAndAnEmptyQuestion()
        Dim f = Start()
        ' The cases are: empty points, points that are not a number, and an empty question.
        For Each fields In {New String() {"Pergunta", ""}, New String() {"Pergunta", "dois"}, New String() {"", "2"}}
            f.TextBox1.Text = fields(0)
            f.TextBox6.Text = fields(1)
            Assert.Equal({"Atenção"}, Answer(DialogResult.OK, Sub() Press(f.Label8)))
        Next
        Assert.Empty(Query("SELECT * FROM perguntas"))
    End Sub

    <Fact>
    Public Sub View_ShowsTheChosenQuestionReadOnly_AndEmptyFieldsForAFreeNumber()
        Dim f = Start(3)
        f.ComboBox1.Text = "Consultar perguntas"
        f.NumericUpDown2.Value = 2
        Assert.Equal("Pergunta 2 2 a b c d", String.Join(" ", f.TextBox1.Text, f.TextBox6.Text, f.TextBox2.Text, f.TextBox3.Text, f.TextBox4.Text, f.TextBox5.Text))
        ' In view mode the correct alternative cannot be changed: it returns to the stored 3.
        f.NumericUpDown1.Value = 1
        Assert.Equal(3, f.NumericUpDown1.Value)
        f.NumericUpDown2.Value = 9
        ' Number 9 has no question, so every field is cleared and the correct alternative goes
        ' back to 1.
        Assert.Equal("", f.TextBox1.Text & f.TextBox6.Text & f.TextBox2.Text & f.TextBox3.Text & f.TextBox4.Text & f.TextBox5.Text)
        Assert.Equal(1, f.NumericUpDown1.Value)
    End Sub

    <Fact>
    Public Sub View_AfterTheQuestionLimitStillShowsQuestions()
        Dim f = Start(100)
        ' Even with 100 questions seeded, switching to view and picking a number opens no box.
        Assert.Empty(Answer(DialogResult.OK, Sub()
                                                 f.ComboBox1.Text = "Consultar perguntas"
                                                 f.NumericUpDown2.Value = 7
                                             End Sub))
        Assert.Equal("Pergunta 7", f.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub Delete_MovesTheLastQuestionIntoTheDeletedNumber()
        Dim f = Start(3)
        f.ComboBox1.Text = "Excluir perguntas"
        f.NumericUpDown2.Value = 1
        ' Deleting question 1 of 3 moves question 3 into number 1, so the numbers stay 1 to 2 with
        ' no gap.
        Answer(DialogResult.Yes, Sub() Press(f.Label8))
        Assert.Equal({New Object() {1L, "Pergunta 3"}, New Object() {2L, "Pergunta 2"}}, Query("SELECT IDperg, pergunta FROM perguntas ORDER BY IDperg"))
        ' A number with no question, and a delete that fails: nothing moves, and no success is shown.
        f.NumericUpDown2.Value = 5
        ' With no question at number 5, only the "Atenção" box opens and no confirmation is asked.
        Assert.Equal({"Atenção"}, Answer(DialogResult.Yes, Sub() Press(f.Label8)))
        ' The trigger makes every DELETE on perguntas fail, so the next delete takes the error
        ' path.
        Query("CREATE TRIGGER falha BEFORE DELETE ON perguntas BEGIN SELECT RAISE(ABORT, 'falha'); END")
        f.NumericUpDown2.Value = 1
        ' The boxes come as "Atenção" and then one with an empty caption, and no success box
        ' follows.
        Assert.Equal({"Atenção", ""}, Answer(DialogResult.Yes, Sub() Press(f.Label8)))
        Assert.Equal({New Object() {1L, "Pergunta 3"}, New Object() {2L, "Pergunta 2"}}, Query("SELECT IDperg, pergunta FROM perguntas ORDER BY IDperg"))
    End Sub

    <Fact>
    Public Sub Edit_SavesTheChangedFields()
        Dim f = Start(2)
        f.ComboBox1.Text = "Alterar perguntas"
        f.NumericUpDown2.Value = 2
        f.TextBox1.Text = "Nova"
        f.TextBox5.Text = "e"
        f.TextBox6.Text = "5"
        f.NumericUpDown1.Value = 4
        Answer(DialogResult.Yes, Sub() Press(f.Label8))
        ' Only the changed fields differ: the question, alternative d, the points 5.0 and correct
        ' alternative 4; question 1 is untouched.
        Assert.Equal({New Object() {1L, "Pergunta 1", 1.0, 2L, "a", "b", "c", "d"}, New Object() {2L, "Nova", 5.0, 4L, "a", "b", "c", "e"}},
                     Query("SELECT * FROM perguntas ORDER BY IDperg"))
        ' A number with no question saves nothing: no "Dados alterados.", and the typed text stays.
        f.NumericUpDown2.Value = 5
        f.TextBox1.Text = "Outra"
        Assert.Equal({"Atenção"}, Answer(DialogResult.Yes, Sub() Press(f.Label8)))
        ' The typed text is not cleared when nothing is saved.
        Assert.Equal("Outra", f.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub AnsweringNo_DeletesEditsAndFinishesNothing()
        Dim f = Start(2)
        f.ComboBox1.Text = "Excluir perguntas"
        f.NumericUpDown2.Value = 1
        Answer(DialogResult.No, Sub() Press(f.Label8))
        f.ComboBox1.Text = "Alterar perguntas"
        f.NumericUpDown2.Value = 1
        f.TextBox1.Text = "Nova"
        Answer(DialogResult.No, Sub() Press(f.Label8))
        ' A database error while counting the questions is shown once, not again and again.
        Query("ALTER TABLE perguntas RENAME TO guardadas")
        ' The first box, with an empty caption, reports the missing table; when the second opens,
        ' atSecond renames the table back, and that box is answered No.
        Assert.Equal({"", "Atenção"}, Answer(DialogResult.No, Sub() f.ComboBox1.Text = "Finalizar prova", Sub() Query("ALTER TABLE guardadas RENAME TO perguntas")))
        ' The pattern matches only the seeded texts, so an edit that went through would leave one
        ' match instead of two.
        Assert.Equal(2, Query("SELECT * FROM perguntas WHERE pergunta LIKE 'Pergunta _'").Count)
        ' Finishing was refused, so the count in dadosprova is still the 0 that Form2 stored.
        Assert.Equal({New Object() {"História", 0L}}, Query("SELECT * FROM dadosprova"))
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub Finish_StoresTheCountCopiesTheDatabaseAndShowsForm3()
        Dim f = Start(3)
        Directory.CreateDirectory("C:/data")
        ' Removing an earlier copy makes the byte check below prove that this run wrote the file.
        File.Delete("C:/data/data.accdb")
        Assert.Equal({"Atenção", "Completo"}, Answer(DialogResult.Yes, Sub() f.ComboBox1.Text = "Finalizar prova"))
        ' The stored count is the number of questions, 3 here.
        Assert.Equal({New Object() {"História", 3L}}, Query("SELECT * FROM dadosprova"))
        Assert.Equal(File.ReadAllBytes(db), File.ReadAllBytes("C:/data/data.accdb"))
        Assert.True(MyProject.Forms.Form3.Visible)
        Assert.False(f.Visible)
        MyProject.Forms.Form3.Close()
        ' Closing Form3 closes Form1, and a form opened with Show is disposed when it closes.
        Assert.True(f.IsDisposed)
    End Sub
End Class
