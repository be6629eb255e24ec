Imports System.IO
Imports Cysalin.OdsReadWrite

''' <summary>
''' Each test opens the main window through the helpers in a new temporary current folder, where the
''' form writes its statistics files; My.Settings lasts the whole process, so tests without a file
''' clear FilePath.
''' </summary>
Public Class FrmMainTests

    <Fact>
    Public Sub Start_ShowsTheSavedNameAndPathIdle_AndLoadsTheFileWhileItExists()
        ' Set before the form exists; the window is expected to show it on opening.
        Global.Cysalin.My.Settings.YourName = "Anna"
        Using myForm As frmMain = ShowMainOn(Animals, Colours)
            Assert.Equal("Anna", myForm.tbxYourName.Text)
            Assert.Equal(Global.Cysalin.My.Settings.FilePath, myForm.tbxDataSource.Text)
            Assert.True(myForm.btnChooseFile.Enabled)
            Assert.True(myForm.btnStartNewTest.Enabled)
            Assert.False(myForm.btnCancelTest.Visible)
            Assert.Equal("", myForm.lblTestProgress.Text)
            Assert.Equal(2, myForm.ddlTests.Items.Count)
        End Using

        ' With the remembered file gone, the form still shows its path but lists no sheets, and
        ' opening must not throw.
        File.Delete(Global.Cysalin.My.Settings.FilePath)
        Using myForm As frmMain = ShowMain()
            Assert.Equal(Global.Cysalin.My.Settings.FilePath, myForm.tbxDataSource.Text)
            Assert.Equal(0, myForm.ddlTests.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseFile_FillsChooseTestWithTheSheets_AndCancelEmptiesThePath()
        NewWorkFolder()
        Global.Cysalin.My.Settings.FilePath = ""
        Dim myPath As String = Path.GetFullPath("words.ods")
        WriteOds(myPath, Animals & Colours)

        Using myForm As frmMain = ShowMain()
            ' The watcher's timer fires inside the modal loop of the dialog that PerformClick
            ' opens, where OpenFile types the path and clicks Open.
            Using New ModalWatcher(OpenFile(myPath))
                myForm.btnChooseFile.PerformClick()
            End Using
            ' Items are pairs whose Value is the sheet name, in file order.
            Assert.Equal({"Animals", "Colours"}, myForm.ddlTests.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(myItem) myItem.Value))
            Assert.Equal("Data source. Status: Found 2 tables (sheets) in the .ods file", myForm.lblDataSource.Text)
            Assert.Equal(myPath, myForm.tbxDataSource.Text)
            Assert.Equal(Color.LightGreen, myForm.tbxDataSource.BackColor)

            ' Without an answer the watcher closes the dialog as with its close button, which
            ' counts as cancel and empties the path.
            Using New ModalWatcher()
                myForm.btnChooseFile.PerformClick()
            End Using
            Assert.Equal("", myForm.tbxDataSource.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseFile_ABadFileEndsInTheErrorBox()
        NewWorkFolder()
        Global.Cysalin.My.Settings.FilePath = ""
        File.WriteAllText("bad.ods", "not a spreadsheet")

        Using myForm As frmMain = ShowMain(), myWatcher As New ModalWatcher(OpenFile(Path.GetFullPath("bad.ods")))
            myForm.btnChooseFile.PerformClick()

            'The file dialog, then the error message
            Assert.Equal(2, myWatcher.Texts.Count)
            Assert.True(myForm.btnChooseFile.Enabled)
            Assert.Equal(0, myForm.ddlTests.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseTest_AsksTheTaggedColumnsWithoutRowsWhoseFirstCellIsEmpty_AndRefusesASheetUnderThreeRows()
        ' Animals has five data rows, one without a question, so four questions remain; Tiny holds
        ' a header and a single row.
        Using myForm As frmMain = ShowMainOn(Animals, Sheet("Tiny", {"*Question", "*Answer"}, {"Sun", "Sol"})), myWatcher As New ModalWatcher
            StartTest(myForm, "4")
            Answer(myForm, "hund", "katt", "hest", "ko")

            ' Asked in sheet order, with the row whose first cell is empty left out.
            Assert.Equal({"Dog", "Cat", "Horse", "Cow"}, Enumerable.Range(0, 4).Select(Function(i) Result(myForm, i, "Question")))
            ' The correct answers join the starred answer columns with ", ": Hund from *Answer and
            ' Vovve from "* answer 2"; the unstarred Comment cell is not among them.
            Assert.Equal("Hund, Vovve", Result(myForm, 0, "HiddenCorrectAnswers"))

            myForm.ddlTests.SelectedIndex = 1
            ' Choosing a sheet with fewer than three rows is refused at once with this message.
            Assert.Equal("Could not find any rows (except header row) in the table! Need at least three rows!", myWatcher.Texts.Last)
        End Using
    End Sub

    <Fact>
    Public Sub ReverseTest_IsOnlyForAReversableSheet_AndAsksTheAnswers()
        Using myForm As frmMain = ShowMainOn(Animals, Colours), myWatcher As New ModalWatcher
            ' Animals, selected first, has no "(Reversable)" header cell, so the option stays off.
            Assert.False(myForm.cbxReverseTest.Enabled)
            myForm.ddlTests.SelectedIndex = 1
            Assert.True(myForm.cbxReverseTest.Enabled)

            myForm.cbxReverseTest.Checked = True
            StartTest(myForm, "3")
            Answer(myForm, "red")

            ' Reversed, the question is the answer column's text and the answer the question
            ' column's, and lower-case "red" was accepted.
            Assert.Equal("Rod", Result(myForm, 0, "Question"))
            Assert.Equal("Red", Result(myForm, 0, "Answer"))
            Assert.Equal("Bla", myForm.tbxQuestion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartTest_AsksNQuestionsInOrderOrAtRandom_AndRefusesTooManyOrNoName()
        Using myForm As frmMain = ShowMainOn(Colours, Sheet("Sky", {"*Question", "*Answer"}, {"Sun", "Sol"}, {"Moon"}, {"Star", "Stjerne"}, {"Sky", "Himmel"})), myWatcher As New ModalWatcher
            'Text that is no number gives 10 questions, more than the three rows
            StartTest(myForm, "abc")
            ' An empty name is not Nothing, so StartTest ticks the statistics box, and the start
            ' is refused for the missing name.
            StartTest(myForm, "2", myName:="")
            Assert.Equal({"There are more questions (10) than number of rows (3) in the test!", "Please enter your name for the statistics!"}, myWatcher.Texts)
            Assert.Null(myForm.dgvTestResult.DataSource)

            StartTest(myForm, "2")
            Assert.Equal("Red", myForm.tbxQuestion.Text)
            Assert.Equal("Question 1 of 2", myForm.lblTestProgress.Text)
            Assert.True(myForm.Timer1.Enabled)
            Answer(myForm, "rod")
            Assert.Equal("Blue", myForm.tbxQuestion.Text)
            Answer(myForm, "bla")

            StartTest(myForm, "3", myRandom:=True)
            ' Answers come from each row's hidden correct answers, so they fit whatever order the
            ' random draw chose.
            For i As Integer = 0 To 2
                Answer(myForm, Result(myForm, i, "HiddenCorrectAnswers"))
            Next
            ' Sorted, the questions show that each of the three rows was drawn exactly once.
            Assert.Equal({"Blue", "Green", "Red"}, Enumerable.Range(0, 3).Select(Function(i) Result(myForm, i, "Question")).OrderBy(Function(q) q))

            'In order, a row without an answer is passed over, also on a sheet longer than the test
            myForm.ddlTests.SelectedIndex = 1
            ' Sky has four data rows with Moon lacking an answer, so the three questions are Sun,
            ' Star and Sky.
            StartTest(myForm, "3")
            Answer(myForm, "sol", "stjerne", "himmel")
            Assert.Equal("Test completed", Trim(myForm.lblTestProgress.Text))
        End Using
    End Sub

    <Fact>
    Public Sub Answer_ScoresByTheWrongAnswersBefore_GivesClues_AndRevealsAfterTheThirdWrong()
        Using myForm As frmMain = ShowMainOn(Animals), myWatcher As New ModalWatcher
            myForm.cbxDisplayClues.Checked = True
            StartTest(myForm, "4")

            ' "HUND" is right first time for Dog, as case is ignored; "x" is the first wrong
            ' answer to Cat, after which the clue shows one letter.
            Answer(myForm, "HUND", "x")
            Assert.Equal("Clue: K", myForm.lblAnswerHint.Text)
            ' Cat is answered, then two wrong answers to Horse lengthen the clue to two letters.
            Answer(myForm, "katt", "a", "b")
            Assert.Equal("Clue: He", myForm.lblAnswerHint.Text)
            ' The third wrong answer to Cow reveals its answer in CorrectAnswers.
            Answer(myForm, "hest", "q", "r", "s")

            ' Wrong answers are stored with a capital first letter; Cat had only one, so WA2 and
            ' WA3 stay empty.
            Assert.Equal({"X", "", ""}, {Result(myForm, 1, "WrongAnswer1"), Result(myForm, 1, "WrongAnswer2"), Result(myForm, 1, "WrongAnswer3")})
            Assert.Equal({"Q", "R", "S", "Ko"}, {Result(myForm, 3, "WrongAnswer1"), Result(myForm, 3, "WrongAnswer2"), Result(myForm, 3, "WrongAnswer3"), Result(myForm, 3, "CorrectAnswers")})
            ' Only Dog was right first time; WA1 counts Cat, Horse and Cow, WA2 Horse and Cow, WA3
            ' Cow alone. Format follows the current culture's decimal separator.
            Assert.Equal({"Correct: 1", "WA1: 3", "WA2: 2", "WA3: 1", "Score: " & Format(1.75, "0.00")},
                         {myForm.lblScoreCorrectA.Text, myForm.lblScoreWA1.Text, myForm.lblScoreWA2.Text, myForm.lblScoreWA3.Text, myForm.lblTestTotalScore.Text})

            'With the result grid sorted by question, the answers still go to the question asked
            StartTest(myForm, "3")
            Answer(myForm, "hund")
            ' Row 0 is now Cat, no longer Dog, the question answered first.
            myForm.dgvTestResult.Sort(myForm.dgvTestResult.Columns("Question"), System.ComponentModel.ListSortDirection.Ascending)
            Answer(myForm, "x", "katt")
            ' The wrong answer and the answer to the second question asked land on its row,
            ' wherever the sort moved it.
            Assert.Equal({"Cat", "Katt", "X"}, {Result(myForm, 0, "Question"), Result(myForm, 0, "Answer"), Result(myForm, 0, "WrongAnswer1")})
        End Using
    End Sub

    <Fact>
    Public Sub Skip_MarksTheEmptyWrongAnswersSkipped_RevealsTheAnswers_AndMovesOn()
        Using myForm As frmMain = ShowMainOn(Animals), myWatcher As New ModalWatcher
            StartTest(myForm, "2")
            Answer(myForm, "x")
            myForm.btnNextQuestion.PerformClick()

            ' Skipping fills the still empty wrong-answer slots with the marker and shows the
            ' correct answers.
            Assert.Equal({"X", "[ SKIPPED ]", "[ SKIPPED ]", "Hund, Vovve"}, {Result(myForm, 0, "WrongAnswer1"), Result(myForm, 0, "WrongAnswer2"), Result(myForm, 0, "WrongAnswer3"), Result(myForm, 0, "CorrectAnswers")})
            Assert.Equal("Cat", myForm.tbxQuestion.Text)
            ' The skipped slots count as wrong answers in WA2 and WA3.
            Assert.Equal({"WA1: 1", "WA2: 1", "WA3: 1"}, {myForm.lblScoreWA1.Text, myForm.lblScoreWA2.Text, myForm.lblScoreWA3.Text})
            'The last question can not be skipped
            Assert.False(myForm.btnNextQuestion.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Finish_SavesEachTestToTheSheetsStatisticsWithTheNextID()
        Using myForm As frmMain = ShowMainOn(Animals, Colours), myWatcher As New ModalWatcher
            myForm.ddlTests.SelectedIndex = 1
            myForm.cbxReverseTest.Checked = True
            StartTest(myForm, "2", myName:="anna")
            ' Reversed, "red" answers Rod first time, "x" misses Bla once and "blue" then answers
            ' it.
            Answer(myForm, "red", "x", "blue")

            Assert.Equal("Test completed", Trim(myForm.lblTestProgress.Text))
            Assert.Equal(Color.LightGreen, myForm.gbxQA.BackColor)
            Assert.Equal("Test ready!" & vbLf & vbLf & "Statistics saved.", myWatcher.Texts.Last)

            myForm.cbxReverseTest.Checked = False
            StartTest(myForm, "1", myName:="Bo")
            Answer(myForm, "rod")
        End Using

        ' Read with 13 columns; the two tests are rows 2 and 3, after the two rows copied from the
        ' template.
        Dim myRows As DataRowCollection = New OdsReaderWriter().ReadOdsFile("Statistics Colours.ods", 13).Tables(0).Rows
        Assert.Equal(4, myRows.Count)
        'ID, User, Reversed, Questions, Correct, Wrong, Skipped and WA 1-3; Date and Duration vary
        Dim myColumns As Integer() = {0, 2, 4, 5, 6, 7, 8, 9, 10, 11}
        ' The first test: ID 1, the lower-case name saved capitalised, reversed, two questions,
        ' one right first time and one with a single wrong answer.
        Assert.Equal(New Object() {"1", "Anna", "Yes", "2", "1", "0", "0", "1", "0", "0"}, myColumns.Select(Function(c) myRows(2)(c)))
        ' The second takes the next ID, and its empty Reversed cell reads back as DBNull.
        Assert.Equal(New Object() {"2", "Bo", DBNull.Value, "1", "1", "0", "0", "0", "0", "0"}, myColumns.Select(Function(c) myRows(3)(c)))

        ' ShowMain reopens the file still named in the settings; the Colours list shows only the
        ' two tests, not the file's first two rows.
        Using myForm As frmMain = ShowMain()
            myForm.ddlTests.SelectedIndex = 1
            Assert.Equal(2, myForm.dgvStatListOfTests.Rows.Count)
        End Using

        'Statistics that could not be read: the test finishes without saving
        File.WriteAllText("Statistics Animals.ods", "damaged")
        ' Animals comes first in the reopened file, and its statistics file now holds no zip.
        Using myWatcher As New ModalWatcher, myForm As frmMain = ShowMain()
            StartTest(myForm, "1", myName:="Bo")
            Answer(myForm, "hund")
            Assert.Equal("Test ready, but statistics for the test is NOT saved due to an error.", myWatcher.Texts.Last)
        End Using
    End Sub

    <Fact>
    Public Sub Statistics_ListsTheSheetsEarlierTests_AndANewSheetGetsACopyOfTheTemplate()
        Using myForm As frmMain = ShowMainOn(Animals, Colours)
            ' Opening the file selects Animals, whose statistics file is created as a
            ' byte-for-byte copy of the template.
            Assert.Equal(File.ReadAllBytes("Pelsario test.dat"), File.ReadAllBytes("Statistics Animals.ods"))
            Assert.Equal(0, myForm.dgvStatListOfTests.Rows.Count)

            ' The empty second row keeps the test row third, where saved tests start in the Finish
            ' test.
            WriteOds("Statistics Colours.ods", Sheet("Colours", {"ID:", "Date:", "User:"}, {}, {"7", "2026-01-01 10:00", "Eva"}))
            myForm.ddlTests.SelectedIndex = 1

            ' The header is expected as "Id:" although the sheet's cell reads "ID:".
            Assert.Equal("Id:", myForm.dgvStatListOfTests.Columns(0).HeaderText)
            Assert.Equal("Eva", myForm.dgvStatListOfTests.Rows(0).Cells(2).Value)
            'Each column is made as wide as its widest text
            Assert.True(myForm.dgvStatListOfTests.Columns(1).Width >= TextRenderer.MeasureText("2026-01-01 10:00", myForm.dgvStatListOfTests.Font).Width)
            Assert.Equal(1, myForm.dgvStatListOfTests.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CancelTest_ResetsScoresLabelsAndTimer_AndANewTestStartsFromZero()
        Using myForm As frmMain = ShowMainOn(Animals), myWatcher As New ModalWatcher
            StartTest(myForm, "3")
            Answer(myForm, "hund", "x")
            myForm.btnCancelTest.PerformClick()

            Assert.False(myForm.Timer1.Enabled)
            Assert.Null(myForm.dgvTestResult.DataSource)
            Assert.All({myForm.lblScoreCorrectA, myForm.lblScoreWA1, myForm.lblTestTotalScore, myForm.lblTestProgress, myForm.lblTestStartedAtTime}, Sub(myLabel) Assert.Equal("", myLabel.Text))

            StartTest(myForm, "3")
            Answer(myForm, "hund")
            ' WA1 is 0, so the earlier wrong answer to Cat was not carried into the new test.
            Assert.Equal({"Correct: 1", "WA1: 0", "Score: " & Format(1, "0.00")}, {myForm.lblScoreCorrectA.Text, myForm.lblScoreWA1.Text, myForm.lblTestTotalScore.Text})
        End Using
    End Sub

    <Fact>
    Public Sub Exit_SavesTheNameAndPath()
        NewWorkFolder()
        Global.Cysalin.My.Settings.FilePath = ""
        Using myForm As frmMain = ShowMain()
            myForm.tbxYourName.Text = "Bo"
            myForm.tbxDataSource.Text = "/data/words.ods"

            ' The exit menu item saves the settings and hides the window.
            myForm.AvslutaToolStripMenuItem.PerformClick()

            Assert.False(myForm.Visible)
        End Using
        Global.Cysalin.My.Settings.YourName = ""
        ' Clearing the value in memory and reloading shows that it came back from the stored
        ' settings.
        Global.Cysalin.My.Settings.Reload()
        Assert.Equal("Bo", Global.Cysalin.My.Settings.YourName)
        Assert.Equal("/data/words.ods", Global.Cysalin.My.Settings.FilePath)
    End Sub

    <Fact>
    Public Sub About_OpensAsADialogThatOKCloses()
        NewWorkFolder()
        Global.Cysalin.My.Settings.FilePath = ""
        Dim myAbout As frmAbout = Nothing
        Using myForm As frmMain = ShowMain(),
              myWatcher As New ModalWatcher(Sub(myDialog)
                                                myAbout = CType(myDialog, frmAbout)
                                                ' Clicking OK from inside the watcher's tick closes
                                                ' the dialog and lets the menu click return.
                                                myAbout.btnOK.PerformClick()
                                            End Sub)
            myForm.OmIssusSpråkToolStripMenuItem.PerformClick()
        End Using

        'Under the test runner My.Application.Info describes the runner, so only the form of the text is checked
        Assert.StartsWith("Version ", myAbout.lblVersion.Text)
        ' Expects the About form to be disposed once OK has closed it.
        Assert.True(myAbout.IsDisposed)
    End Sub
End Class
