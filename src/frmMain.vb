Imports System.IO
Imports System.Globalization
Imports Cysalin.OdsReadWrite

Public Class frmMain
    Dim myDataRow As DataRow = Nothing 'Används av en del procedurer
    Dim dsSOURCE As DataSet = Nothing 'Alla tabeller från .ods-filen/datakällan
    Dim dtSheetNames As DataTable = Nothing 'Används som datakälla till ddlTest. Flikarna/tablenames i arbetsboken/.ods-filen
    Dim dtQuestion As DataTable = Nothing 'Alla frågor i aktuellt ämne, anpassad för test. Aktuell tabell i ddlTests
    Dim dtQuestionInfo As DataTable = Nothing 'Frågetabellens info-kolumner
    Dim dtAnswer As DataTable = Nothing 'Alla svar i aktuellt ämne, anpassad för test. Aktuell tabell i ddlTests
    Dim dtAnswerInfo As DataTable = Nothing 'Svartabellens info-kolumner
    Dim dtTestResult As DataTable = Nothing 'Vad du har svarat på testet
    Dim dtStatFile As DataTable = Nothing 'Statistikfilens data
    Dim dtStatListOfTests As DataTable 'Används som datakälla till dgvStatListOfTests. Visar upp alla testen från statistikken
    Dim bsTestResult As BindingSource 'Används som datakälla/binder dtTestResult till dgvTestResult
    Dim bsStatListOfTests As BindingSource 'Används som datakälla/binder dtStatListOfTests till dgvStatListOfTests
    Dim myDataSourceFilepath As String = "" 'Vald .ods-fil som används som indata
    Dim boolReversable As Boolean = False 'Om det betyder något att reversa testet
    Dim currentSOURCEtableNr As Integer = 0 'Pekar på vilken tabell i data source-filen man arbetar med, 1-x
    Dim currentSOURCEtablename As String = "" 'Pekar på vilken tabell i data source-filen man arbetar med
    Dim currentSOURCEtable As DataTable 'Pekar på vilken tabel i data source-filen man arbetar med
    Dim currentSOURCErowIndex As Integer = 0 'Pekar på vilken rad i currentSOURCEtable man arbetar med
    Dim myTestNumberOfQuestions As Integer 'Vilket valt antal av antal frågor för en situation
    Dim myTestRandomNumber As Integer 'Ett random-index som används till att plocka ut en slumpmässig fråga från ämnestabellen
    Dim myItemQ As String 'Aktuell temporär fråga när man skapar en ny fråga eller visar frågan
    Dim myItemA As String 'Aktuellt temporärt svar
    Dim myTestStartTime As Date = Nothing 'När man trycker på Starta nytt test, sparas det aktuella datumet här. Används till statistik o dyl
    Dim myTestEndTime As Date 'När testet är klart, så lagras det sluttiden här. Används till statistik o dyl
    Dim myTimespan As TimeSpan 'Används till visning av hur lång tid användaren har för på sig att klara av det valda testet
    Dim myTestCounter As Integer 'Räknerutin och pekare på vilken fråga man svara på. Går från 1 - x
    Dim myScoreCorrectA As Integer 'Antal rätt. Upprätta allt. På toppen
    Dim myScoreTotallyWrong As Integer = 0 'Antal helt fel. Inte ens det rätta fanns
    Dim mySkippedQuestion As Integer = 0 'Antal hoppade
    Dim myScoreWA1 As Integer 'Antal fel, ett av rätta fanns. På andra plats
    Dim myScoreWA2 As Integer 'Antal fel, två av rätta fanns. På andra plats
    Dim myScoreWA3 As Integer 'Tre fel
    ''' <summary>
    ''' Correct with no earlier wrong answer gives 1 point, after one wrong 0.5, after two wrong
    ''' 0.25.
    ''' </summary>
    Dim myTotalScore As Double 'Poängen som lagras i statistiken (Correct=1p, WA1=0.5p, WA2=0.25p)
    Dim PreventGoingBackInTest As Boolean = True 'True = Förhindrar en att gå tillbaka och ändra svar, false omvänt
    ''' <summary>
    ''' While False, ddlTests_SelectedIndexChanged does nothing, so data-binding changes do not load
    ''' a sheet.
    ''' </summary>
    Dim LADDNING_KLAR As Boolean = False
    ''' <summary>
    ''' While True, cbxReverseTest_CheckedChanged does not swap the question and answer tables.
    ''' </summary>
    Dim Förhindra_ReverseTestSelectedIndexChange As Boolean = True
    Dim myDebugMode As Boolean = False

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Döljer statistikrutorna som bara visas i debugläge
        If myDebugMode = False Then
            lblStatListOfTests.Left = lblTopHighScores.Left
            ' The list takes over the space of the hidden grids, plus a small margin.
            dgvStatListOfTests.Width = dgvStatListOfTests.Width + dgvStatTopHighscore.Width + 8
            dgvStatListOfTests.Left = dgvStatTopHighscore.Left
            lblTopHighScores.Visible = False
            dgvStatTopHighscore.Visible = False
            lblStatLangs.Visible = False
            dgvStatLangs.Visible = False
        End If

        'Ladda in den senast använda datakällfilen
        myDataSourceFilepath = Trim(My.Settings.FilePath)
        tbxDataSource.Text = myDataSourceFilepath

        'Ladda in den senast använda användarnamnet
        tbxYourName.Text = Trim(My.Settings.YourName)

        gbxOptions.Enabled = False
        gbxQA.Enabled = False
        gbxQA2.Enabled = False
        lblNumberOuestions.Text = ""
        lblDataSource.Text = "Data source. Status: No data source loaded. Press ""Choose file"" button to load a .ods file."

        If PreventGoingBackInTest Then
            btnPreviousQuestion.Visible = False
        End If

        ' Seeds Rnd from the clock, so random tests differ between runs.
        Randomize()
        ' Puts the form in the idle, no-test state. The handler does not use sender.
        btnCancelTest_Click("", e)

    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Om filen redan finns och datatabellen inte är laddad och man har sparat den senaste sökvägen från senast körning, så läser man indata automatiskt
        If IO.File.Exists(myDataSourceFilepath) = True And IsNothing(dtQuestion) = True Then
            ReadDataSourceFile()
        End If
        LADDNING_KLAR = True
    End Sub

    Private Sub OmIssusSpråkToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OmIssusSpråkToolStripMenuItem.Click
        Dim myNewForm As New frmAbout
        myNewForm.ShowDialog()
        myNewForm.Dispose()
    End Sub

    Private Sub AvslutaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvslutaToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub myFormClosing(sender As Object, e As EventArgs) Handles Me.FormClosing
        'Spara användarens ctxYourName för nästa gång
        My.Settings.YourName = tbxYourName.Text

        'Spara användarens senaste sökväg till datakälla
        My.Settings.FilePath = tbxDataSource.Text

        My.Settings.Save()
    End Sub


    ''' <summary>
    ''' Sets each visible column to the wider of its header width and its widest cell.
    ''' </summary>
    Public Sub GLOBAL_Codefactor_AutoResize_DGV(ByRef myDGV As DataGridView)
        'Storleksanpassar kolumnerna efter högsta talet av antingen headervärdet eller det längsta värdet i den kolumnen
        myDGV.DefaultCellStyle.Padding = New Padding(0, 0, 3, 0) 'Lite extra marginal

        If myDGV.Columns.Count > 0 Then
            For myColumnIndex As Integer = 0 To myDGV.Columns.Count - 1
                If myDGV.Columns(myColumnIndex).Visible Then
                    ' AllCells measures the header and every cell. Mono's GetPreferredWidth gives
                    ' only the minimum width, which left every column 5 pixels wide.
                    myDGV.AutoResizeColumn(myColumnIndex, DataGridViewAutoSizeColumnMode.AllCells)
                End If
            Next
        End If

    End Sub


    Private Sub btnChooseFile_Click(sender As Object, e As EventArgs) Handles btnChooseFile.Click
        OpenFileDialog1 = New OpenFileDialog
        tbxDataSource.BackColor = Color.Yellow

        Try
            With OpenFileDialog1
                .Filter = "OpenDocument Spreadsheet|*.ods"
                .InitialDirectory = "" 'Pekar till datorns root eller senast använda folder, oavsett
                .FileName = "" 'Filnamn som förifyllning
                .CheckFileExists = True 'Varnar om den valda filen inte finns
                .Multiselect = False 'True gör att man kan välja fler filer
                .Title = "Choose which .ods file to use as data source"
            End With

            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                myDataSourceFilepath = OpenFileDialog1.FileName
            Else
                ' Cancelling clears the path but leaves any earlier tables loaded.
                myDataSourceFilepath = ""
                tbxDataSource.Text = ""
                Exit Sub
            End If


        Catch ex As Exception
            MsgBox(ex.Message & vbLf & vbLf & ex.Source & vbLf & vbLf & ex.StackTrace, vbCritical, "Error")
            Exit Sub
        Finally
            'Do nothing
        End Try

        tbxDataSource.Text = myDataSourceFilepath
        ReadDataSourceFile()
        btnChooseFile.Focus()
    End Sub

    ''' <summary>
    ''' Each sheet has its own statistics file, "Statistics &lt;sheet&gt;.ods", in the working
    ''' folder. Colons are removed because Windows file names cannot contain them.
    ''' </summary>
    Private Sub ReadStatFile()
        'Läser in statistikfilen för den valda tabellen
        'Den har fått en "prefix" så statistikfilen blir "Statistics tabellens namn.ods"
        Dim myOdsReaderWriter As New OdsReaderWriter
        dtStatFile = New DataTable
        'Tittar om en statistikfil redan finns, annars kopieras en mall som innehåller kärnan i statistiken
        Try
            If IO.File.Exists("Statistics " & Replace(currentSOURCEtablename, ":", "") & ".ods") = False Then
                'Kopierar en dat-fil
                File.Copy("Pelsario test.dat", "Statistics " & Replace(currentSOURCEtablename, ":", "") & ".ods")
                'Sätter normala filattribut
                File.SetAttributes("Statistics " & Replace(currentSOURCEtablename, ":", "") & ".ods", FileAttributes.Normal)
            End If
            'Laddar in den till dtStatFile
            dtStatFile = myOdsReaderWriter.ReadOdsFile("Statistics " & Replace(currentSOURCEtablename, ":", "") & ".ods", 13).Tables(0)
        Catch ex As Exception
            ' On failure the statistics view is not refreshed and keeps the previous sheet's data.
            dtStatFile = Nothing
            MsgBox(ex.Message, vbCritical, "ERROR")
            Exit Sub
        End Try

        dtStatFile.TableName = "dtStatFile"

        UpdateStatistics()
    End Sub

    Private Sub UpdateStatistics()
        'Uppdaterar visuella statistikfönstret
        Dim i As Integer = 0
        bsStatListOfTests = New BindingSource
        dtStatListOfTests = dtStatFile.Copy

        bsStatListOfTests.DataSource = dtStatListOfTests
        dgvStatListOfTests.DataSource = bsStatListOfTests
        dgvStatListOfTests.RowHeadersVisible = False

        If dtStatListOfTests.Rows.Count > 0 And dtStatListOfTests.Columns.Count > 0 Then
            For myColumnIndex As Integer = 0 To dtStatListOfTests.Columns.Count - 1
                ' Row 0 of the statistics file holds the titles. They are turned into title case,
                ' e.g. "WA 1:" becomes "Wa 1:". Later lookups such as "ID:" still match because
                ' DataColumnCollection falls back to case-insensitive name matching.
                dgvStatListOfTests.Columns(myColumnIndex).HeaderText = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(dtStatListOfTests.Rows(0)(myColumnIndex).ToString.ToLower)
                If Len(dgvStatListOfTests.Columns(myColumnIndex).HeaderText) > 0 Then
                    dtStatListOfTests.Columns(myColumnIndex).ColumnName = dgvStatListOfTests.Columns(myColumnIndex).HeaderText
                    dtStatFile.Columns(myColumnIndex).ColumnName = dgvStatListOfTests.Columns(myColumnIndex).HeaderText
                End If
            Next
        End If

        ' Pads short files so the two header-row deletions below always have rows to act on.
        If dtStatListOfTests.Rows.Count < 3 Then
            dtStatListOfTests.Rows.Add(New Object() {""})
            dtStatListOfTests.Rows.Add(New Object() {""})
        End If

        If dtStatListOfTests.Rows.Count > 2 Then
            i = 2
            ' The index steps back after a delete so the row that moves up into this slot is also
            ' checked.
            Do Until i > dtStatListOfTests.Rows.Count - 1
                If dtStatListOfTests.Rows(i)(0).ToString = "" Then
                    dtStatListOfTests.Rows(i).Delete()
                    ' Keeps dtStatFile row-aligned with dtStatListOfTests, so the same index means
                    ' the same test in both.
                    If dtStatFile.Rows.Count > 2 Then dtStatFile.Rows(i).Delete() 'Ett bugg-skydd för om man klarar sig igenom en tabell som inte har några frågor
                    i -= 1
                End If
                i += 1
            Loop
        End If


        ' Row 1 is deleted before row 0 so that index 1 still points at the second header row.
        dtStatListOfTests.Rows(1).Delete()
        dtStatListOfTests.Rows(0).Delete()

        dtStatListOfTests.AcceptChanges()
        dtStatFile.AcceptChanges()
        GLOBAL_Codefactor_AutoResize_DGV(dgvStatListOfTests)
    End Sub


    Private Sub ReadDataSourceFile()
        Dim myOdsReaderWriter As New OdsReaderWriter
        Dim myNewTable As New Dictionary(Of String, String)
        Dim OLD_LaddningKlar As Boolean = LADDNING_KLAR

        If myDataSourceFilepath = "" Then
            MsgBox("Ingen fil vald!", vbExclamation)
            Exit Sub
        End If

        lblDataSource.Text = "Data source. Status: Opening and reading the .ods file"
        lblDataSource.Refresh()

        'Läsning av .ods-filen till dsSOURCE
        Try
            dsSOURCE = myOdsReaderWriter.ReadOdsFile(myDataSourceFilepath, 0).Copy
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "ERROR")
            btnChooseFile.Enabled = True
            Exit Sub
        End Try
        myOdsReaderWriter = Nothing


        gbxQA.Enabled = False
        gbxQA.Refresh()
        gbxQA2.Enabled = False
        gbxQA.Refresh()

        If dsSOURCE.Tables.Count < 1 Then
            MsgBox("Could not find any tables!", vbCritical, "ERROR")
            btnChooseFile.Enabled = True
            Exit Sub
        Else
            ' Binding the data source below raises SelectedIndexChanged. With this flag False, the
            ' handler exits instead of loading a sheet half-way through the binding.
            LADDNING_KLAR = False

            'Lägger till alla tabellnamn i dtSheetNames
            dtSheetNames = New DataTable
            dtSheetNames.Columns.Add(New DataColumn("SheetName", Type.GetType("System.String")))

            For myTableIndex As Integer = 0 To dsSOURCE.Tables.Count - 1
                dtSheetNames.Rows.Add(New Object() {dsSOURCE.Tables(myTableIndex).TableName})
            Next

            If myDebugMode Then
                bsTestResult = New BindingSource
                bsTestResult.DataSource = dtSheetNames
                dgvTestResult.DataSource = bsTestResult
                GLOBAL_Codefactor_AutoResize_DGV(dgvTestResult)
            End If

            lblDataSource.Text = "Data source. Status: Found " & dsSOURCE.Tables.Count.ToString & " tables (sheets) in the .ods file"
            lblDataSource.Refresh()

            'Databind till ddlTests
            myNewTable.Clear()
            For myRowIndex As Integer = 0 To dtSheetNames.Rows.Count - 1
                ' Keys are 1-based positions as strings, "1".."n". The selection handler turns
                ' them back into a dsSOURCE table index with Key - 1.
                myNewTable.Add(CStr(myRowIndex + 1), dtSheetNames.Rows(myRowIndex)(0).ToString)
            Next

            ddlTests.DataSource = New System.Windows.Forms.BindingSource(myNewTable, Nothing)
            ddlTests.DisplayMember = "Value"
            ddlTests.ValueMember = "Key"

            LADDNING_KLAR = True
            ddlTests.SelectedIndex = 0
            ' Setting an index that is already selected raises no event, so the handler is called
            ' directly to load the first sheet either way.
            ddlTests_SelectedIndexChanged("", New EventArgs)
            LADDNING_KLAR = OLD_LaddningKlar

            tbxDataSource.BackColor = Color.LightGreen
            lblDataSource.Refresh()

        End If

    End Sub


    Private Sub ddlTests_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlTests.SelectedIndexChanged
        Dim myFilterText As String = ""

        If ddlTests.SelectedIndex < 0 Then Exit Sub

        If LADDNING_KLAR = False Then
            Exit Sub
        End If

        currentSOURCEtableNr = CInt(CType(ddlTests.SelectedItem, KeyValuePair(Of String, String)).Key)
        currentSOURCEtablename = CType(ddlTests.SelectedItem, KeyValuePair(Of String, String)).Value

        'Piller ut en tabell ur data source-workbook-filen
        currentSOURCEtable = dsSOURCE.Tables(currentSOURCEtableNr - 1)

        If currentSOURCEtable.Columns.Count < 1 Then
            MsgBox("Could not find any Columns in the table!", vbCritical, "ERROR")
            Exit Sub
        End If

        If currentSOURCEtable.Rows.Count < 1 Then
            MsgBox("Could not find any rows in the table!", vbCritical, "ERROR")
            Exit Sub
        End If

        ' A sheet with fewer than three rows is rejected.
        If currentSOURCEtable.Rows.Count < 3 Then
            MsgBox("Could not find any rows (except header row) in the table! Need at least three rows!", vbCritical, "ERROR")
            Exit Sub
        End If

        Förhindra_ReverseTestSelectedIndexChange = True

        ' A header cell that starts with "(reversable)", after lowercasing and removing spaces,
        ' enables reversing. For example, "(Reversable) *Question" becomes
        ' "(reversable)*question".
        myFilterText = "(Reversable)"
        cbxReverseTest.Enabled = False
        For myColumnIndex As Integer = 0 To currentSOURCEtable.Columns.Count - 1
            If IsDBNull(currentSOURCEtable.Rows(0)(myColumnIndex)) = False Then
                If Microsoft.VisualBasic.Left(Replace(CType(currentSOURCEtable.Rows(0)(myColumnIndex), String).ToLower, " ", ""), Len(myFilterText)) = myFilterText.ToLower Then
                    cbxReverseTest.Enabled = True
                End If
            End If
        Next


        'FRÅGOR
        myFilterText = "QUESTION"
        ' Each of the four tables starts as a full copy of the sheet and is then cut down to its
        ' tagged columns. That is why they share row indices with currentSOURCEtable and with each
        ' other.
        dtQuestion = currentSOURCEtable.Copy
        RemoveUnwantedColumns(myFilterText, dtQuestion)

        'FRÅGOKOMMENTARER
        myFilterText = "INFOQ"
        dtQuestionInfo = currentSOURCEtable.Copy
        RemoveUnwantedColumns(myFilterText, dtQuestionInfo)

        'SVAR
        myFilterText = "ANSWER"
        dtAnswer = currentSOURCEtable.Copy
        RemoveUnwantedColumns(myFilterText, dtAnswer)

        'SVARSKOMMENTARER
        myFilterText = "INFOA"
        dtAnswerInfo = currentSOURCEtable.Copy
        RemoveUnwantedColumns(myFilterText, dtAnswerInfo)

        'Tar bort alla tomma rader
        For i As Integer = currentSOURCEtable.Rows.Count - 1 To 1 Step -1
            If IsDBNull(currentSOURCEtable.Rows(i)(0)) = True Then
                dtQuestion.Rows.RemoveAt(i)
                dtQuestionInfo.Rows.RemoveAt(i)
                dtAnswer.Rows.RemoveAt(i)
                dtAnswerInfo.Rows.RemoveAt(i)
            Else
                If currentSOURCEtable.Rows(i)(0) = "" Then
                    dtQuestion.Rows.RemoveAt(i)
                    dtQuestionInfo.Rows.RemoveAt(i)
                    dtAnswer.Rows.RemoveAt(i)
                    dtAnswerInfo.Rows.RemoveAt(i)
                End If
            End If
        Next

        'Tar bort rubriken
        dtQuestion.Rows.RemoveAt(0)
        dtQuestionInfo.Rows.RemoveAt(0)
        dtAnswer.Rows.RemoveAt(0)
        dtAnswerInfo.Rows.RemoveAt(0)

        dtQuestion.AcceptChanges()
        dtQuestionInfo.AcceptChanges()
        dtAnswer.AcceptChanges()
        dtAnswerInfo.AcceptChanges()

        If myDebugMode Then
            'Visar rå .ods-data 
            'TILLFÄLLIG BIND
            bsTestResult = New BindingSource
            bsTestResult.DataSource = dtQuestion
            dgvTestResult.DataSource = bsTestResult
            GLOBAL_Codefactor_AutoResize_DGV(dgvTestResult)
        End If

        Förhindra_ReverseTestSelectedIndexChange = False

        'Aktiverar arbetet och testmöjligheten
        gbxQA.Enabled = True
        gbxQA2.Enabled = True

        ' When the box is already checked as a new sheet loads, the fresh tables are swapped to
        ' match it. The block flag was cleared just above so that this call is not ignored.
        If cbxReverseTest.Checked Then cbxReverseTest_CheckedChanged("", e)

        'Laddar in statistikfilen
        ReadStatFile()
    End Sub

    ''' <summary>
    ''' Keeps only the columns whose row-0 cell, lowercased with spaces removed, starts with "*"
    ''' plus the tag. For example, with tag ANSWER, "* Answer 2" becomes "*answer2" and is kept.
    ''' Columns with an empty marker cell are dropped. Row 0 and at least one column must exist,
    ''' because the body runs once before the count is tested.
    ''' </summary>
    Private Sub RemoveUnwantedColumns(ByVal mytextToFind As String, ByRef myDataTable As DataTable)
        Dim i As Integer = 0

        i = 0
        Do

            If IsDBNull(myDataTable.Rows(0)(i)) = False Then
                If Microsoft.VisualBasic.Left(Replace(CType(myDataTable.Rows(0)(i), String).ToLower, " ", ""), Len(mytextToFind) + 1) <> "*" & mytextToFind.ToLower Then
                    myDataTable.Columns.RemoveAt(i)
                    ' Steps back after a removal so the column that moved into this slot is
                    ' checked too.
                    i -= 1
                End If
            Else
                myDataTable.Columns.RemoveAt(i)
                i -= 1
            End If
            i += 1
        Loop Until i >= myDataTable.Columns.Count
        myDataTable.AcceptChanges()
    End Sub

    Private Sub cbxReverseTest_CheckedChanged(sender As Object, e As EventArgs) Handles cbxReverseTest.CheckedChanged
        Dim myTEMPtable As DataTable


        ' No swap while the tables are being rebuilt, or when the sheet has no reversable marker.
        If Förhindra_ReverseTestSelectedIndexChange = True Or cbxReverseTest.Enabled = False Then
            Exit Sub
        End If

        ' Swaps questions with answers and question info with answer info. Running it twice
        ' restores the original, and row alignment is kept because all four tables are copies of
        ' the same sheet.
        myTEMPtable = dtQuestion.Copy
        dtQuestion = dtAnswer.Copy
        dtAnswer = myTEMPtable.Copy

        myTEMPtable = dtQuestionInfo.Copy
        dtQuestionInfo = dtAnswerInfo.Copy
        dtAnswerInfo = myTEMPtable.Copy

        If myDebugMode Then
            'Visar rå .ods-data 
            'TILLFÄLLIG BIND
            bsTestResult = New BindingSource
            bsTestResult.DataSource = dtQuestion
            dgvTestResult.DataSource = bsTestResult
            GLOBAL_Codefactor_AutoResize_DGV(dgvTestResult)
        End If

    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
    End Sub

    Private Sub tbxQuestion_TextChanged(sender As Object, e As EventArgs) Handles tbxQuestion.TextChanged
    End Sub

    Private Sub btnStartNewTest_Click(sender As Object, e As EventArgs) Handles btnStartNewTest.Click
        btnCancelTest_Click("", e)
        ' Val reads leading digits, so "12x" gives 12. Text with no number gives 0, which becomes
        ' the default of 10.
        myTestNumberOfQuestions = CInt(Val(tbxNumberOfQuestions.Text))
        If myTestNumberOfQuestions = 0 Then myTestNumberOfQuestions = 10

        If cbxAddTestToStatistics.Checked And Trim(tbxYourName.Text) = "" Then
            MsgBox("Please enter your name for the statistics!", vbExclamation, "Can not start test")
            Exit Sub
        End If

        ' Questions must be unique within a test, so more cannot be asked than the sheet has rows.
        If myTestNumberOfQuestions > dtQuestion.Rows.Count Then
            MsgBox("There are more questions (" & myTestNumberOfQuestions.ToString & ") than number of rows (" & dtQuestion.Rows.Count.ToString & ") in the test!", vbExclamation, "Can not start test")
            Exit Sub
        End If

        btnCancelTest.Visible = True
        btnNextQuestion.Visible = True

        ' Index is the 1-based question number, and row Index - 1 holds it. HiddenCorrectAnswers
        ' is copied into CorrectAnswers only after a skip or a third wrong answer.
        dtTestResult = New DataTable
        dtTestResult.Columns.Add(New DataColumn("Index", Type.GetType("System.Int32")))
        dtTestResult.Columns.Add(New DataColumn("Question", Type.GetType("System.String")))
        dtTestResult.Columns.Add(New DataColumn("Answer", Type.GetType("System.String")))
        dtTestResult.Columns.Add(New DataColumn("WrongAnswer1", Type.GetType("System.String")))
        dtTestResult.Columns.Add(New DataColumn("WrongAnswer2", Type.GetType("System.String")))
        dtTestResult.Columns.Add(New DataColumn("WrongAnswer3", Type.GetType("System.String")))
        dtTestResult.Columns.Add(New DataColumn("CorrectAnswers", Type.GetType("System.String")))
        dtTestResult.Columns.Add(New DataColumn("HiddenCorrectAnswers", Type.GetType("System.String")))

        btnStartNewTest.Enabled = False
        btnCancelTest.Enabled = True
        gbxOptions.Enabled = False
        lblAnswerHint.Text = ""
        myTestCounter = 0
        currentSOURCErowIndex = 0

        bsTestResult = New BindingSource
        bsTestResult.DataSource = dtTestResult
        dgvTestResult.DataSource = bsTestResult

        dgvTestResult.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
        dgvTestResult.Columns("Index").HeaderText = "Nr"
        dgvTestResult.Columns("HiddenCorrectAnswers").Visible = False
        dgvTestResult.Columns("Answer").HeaderText = "Your Correct Answer"
        dgvTestResult.Columns("WrongAnswer1").HeaderText = "Wrong answer 1"
        dgvTestResult.Columns("WrongAnswer2").HeaderText = "Wrong answer 2"
        dgvTestResult.Columns("WrongAnswer3").HeaderText = "Wrong answer 3"
        dgvTestResult.Columns("CorrectAnswers").HeaderText = "Correct Answer"

        TabControl1.SelectedIndex = 0 'Loggen
        myTestStartTime = Now()
        Timer1.Start()
        btnNextQuestion.Enabled = True

        NextQuestion()

    End Sub

    Private Sub btnCancelTest_Click(sender As Object, e As EventArgs) Handles btnCancelTest.Click
        myTestCounter = 0
        currentSOURCErowIndex = 0
        btnStartNewTest.Enabled = True
        btnCancelTest.Enabled = False
        btnPreviousQuestion.Enabled = False
        btnNextQuestion.Enabled = False
        gbxOptions.Enabled = True
        lblAnswerHint.Text = ""
        UpdateTestProgress()
        btnCancelTest.Text = "Cancel test"
        tbxAnswer.ReadOnly = False
        tbxQuestion.Text = ""
        tbxAnswer.Text = ""
        dgvTestResult.DataSource = Nothing
        gbxQA.BackColor = Color.LightSteelBlue

        lblTestTotalScore.Text = ""
        lblScoreCorrectA.Text = ""
        lblScoreWA1.Text = ""
        lblScoreWA2.Text = ""
        lblScoreWA3.Text = ""
        myTotalScore = 0
        myScoreCorrectA = 0
        myScoreTotallyWrong = 0
        myScoreWA1 = 0
        myScoreWA2 = 0
        myScoreWA3 = 0
        mySkippedQuestion = 0

        Timer1.Stop()
        lblTestStartedAtTime.Text = ""
        lblTestDuration.Text = ""
        btnCancelTest.Visible = False
        btnNextQuestion.Visible = False

    End Sub

    Private Sub btnPreviousQuestion_Click(sender As Object, e As EventArgs) Handles btnPreviousQuestion.Click
    End Sub

    Private Sub btnNextQuestion_Click(sender As Object, e As EventArgs) Handles btnNextQuestion.Click
        ' The current question is dtTestResult row myTestCounter - 1, whatever order the grid is
        ' sorted in. Any wrong-answer slot still empty becomes "[ SKIPPED ]" and counts in its WA
        ' total; for example, skipping after one wrong answer adds to WA2 and WA3.
        If dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") = "" Then
            dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") = "[ SKIPPED ]"
            myScoreWA1 += 1
        End If
        If dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") = "" Then
            dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") = "[ SKIPPED ]"
            myScoreWA2 += 1
        End If
        If dtTestResult.Rows(myTestCounter - 1)("WrongAnswer3") = "" Then
            dtTestResult.Rows(myTestCounter - 1)("WrongAnswer3") = "[ SKIPPED ]"
            myScoreWA3 += 1
        End If
        dtTestResult.Rows(myTestCounter - 1)("CorrectAnswers") = "" & dtTestResult.Rows(myTestCounter - 1)("HiddenCorrectAnswers")
        ' A skipped question is counted here, not in myScoreTotallyWrong.
        mySkippedQuestion += 1
        KollaOmTestetÄrKlart()

        NextQuestion()
    End Sub

    Private Sub NextQuestion()
        'Läser in en ny fråga
        Dim dr As DataRow
        Dim i As Integer
        Dim currentBtnNextQuestionStatus As Boolean

        myTestCounter += 1

        ' Skipping is disabled on the last question, so a skip never moves past the end of the
        ' test.
        If myTestCounter >= myTestNumberOfQuestions Then
            btnNextQuestion.Enabled = False
        End If

        If myTestCounter > 1 Then
            btnPreviousQuestion.Enabled = True
        Else
            btnPreviousQuestion.Enabled = False
        End If

        ' The button stays disabled while the question loads, to block repeated clicks, and its
        ' earlier state is restored at the end.
        currentBtnNextQuestionStatus = btnNextQuestion.Enabled
        btnNextQuestion.Enabled = False
        btnNextQuestion.Refresh()

        'Om frågan redan finns i testresultatet så visas den igen
        If dtTestResult.Rows.Count >= myTestCounter Then
            dgvTestResult.CurrentCell = dgvTestResult.Rows(myTestCounter - 1).Cells(0)
            myItemQ = dgvTestResult.Rows(myTestCounter - 1).DataBoundItem("Question")
            myItemA = dgvTestResult.Rows(myTestCounter - 1).DataBoundItem("HiddenCorrectAnswers")
            'Det senaste värdet i testet
            tbxQuestion.Text = myItemQ
        Else
            'Skapar en ny rad i tabellen med nya frågor
            i = 0

            Do
                myItemQ = ""

                If cbxChooseWordsRandomly.Checked Then
                    'Slumpar fram en fråga
                    myTestRandomNumber = CInt(Math.Ceiling(Rnd() * dtQuestion.Rows.Count))
                    currentSOURCErowIndex = myTestRandomNumber - 1
                    CheckForDBnull_And_if_there_is_an_answer(myItemQ, myItemA, currentSOURCErowIndex)
                Else
                    'Går fram rad för rad i ämnestabellen
                    If (myTestCounter > 1 Or i > 0) And dtQuestion.Rows.Count - 1 > currentSOURCErowIndex Then currentSOURCErowIndex += 1

                    CheckForDBnull_And_if_there_is_an_answer(myItemQ, myItemA, currentSOURCErowIndex)
                End If

                'Sortera bort en fråga och ta en ny om frågan redan finns i testet
                If CheckIfFoundItemExistsInTestResult(myItemQ) Then myItemQ = ""
                i += 1
            Loop Until myItemQ <> "" Or i > 10000

            If myItemQ = "" Then
                MsgBox("Can't find any new words with current options that does not already exist in the test result or in the spreadsheet. Have tried 10.000 times!", vbExclamation)
                ' Rolls back the counter so it stays equal to the number of rows in dtTestResult.
                myTestCounter -= 1
                Exit Sub
            End If

            'Visar den nya frågan i textboxen
            tbxQuestion.Text = myItemQ

            'Redan nu det fanns en fråga i textboxen, så lägger man till frågan i testobjektet så att man sedan kan ändra svar och se dess resultat
            dr = dtTestResult.NewRow()
            dr("Index") = myTestCounter
            dr("Question") = myItemQ
            dr("HiddenCorrectAnswers") = myItemA
            dr("Answer") = ""
            dr("WrongAnswer1") = ""
            dr("WrongAnswer2") = ""
            dr("WrongAnswer3") = ""
            dr("CorrectAnswers") = ""
            dtTestResult.Rows.Add(dr)
        End If

        'Visar frågan i datagridviewern
        UpdateTestResultDGV()
        'Visar frågenumret
        UpdateTestProgress()

        tbxAnswer.Text = "" 'Rensar rutan som användaren ska svara i
        tbxAnswer.Focus() 'Ger textboxen focus

        'Då en ny fråga poppar upp, så rensar man ledtråden till det nya svaret
        lblAnswerHint.Text = ""
        'Sist i subrutinen återställs knappens status
        btnNextQuestion.Enabled = currentBtnNextQuestionStatus
        btnNextQuestion.Refresh()

        dgvTestResult_Sorted("", New EventArgs)

        GLOBAL_Codefactor_AutoResize_DGV(dgvTestResult)
    End Sub

    ''' <summary>
    ''' The question is the first question column, trimmed. The answer is all non-empty answer
    ''' columns joined with ", ", e.g. "Hund, Vovve". If the first answer cell is null, or the
    ''' answer ends up empty, the question is blanked so the caller rejects the row.
    ''' </summary>
    Private Sub CheckForDBnull_And_if_there_is_an_answer(ByRef myItemQ As String, ByRef myItemA As String, ByVal myDataTableRowIndex As Integer)
        myItemQ = ""
        myItemA = ""

        'Om det inte finns så många rader i Answer-tabellen. Hoppas tills vidare (av ondo) att Q matchar A
        If myDataTableRowIndex > dtAnswer.Rows.Count - 1 Then
            Exit Sub
        End If

        'Om frågan inte är tom (om man råkar skriver mellanrum i foten på kalkylarket), och om frågan matchar med svaret så lägger man in frågan i myitemQ-variabeln
        'Svaret är att man sedan inte sparar in frågan i dtTestResult om man inte har lagt in något korrekt svar
        'Man hoppar också direkt över frågan om rätt svar saknas (nothing)

        If IsDBNull(dtQuestion.Rows(myDataTableRowIndex)(0)) = False Then
            myItemQ = Trim(dtQuestion.Rows(myDataTableRowIndex)(0))
        End If

        'Svaret
        If IsDBNull(dtAnswer.Rows(myDataTableRowIndex)(0)) = False Then
            For myColumnIndex As Integer = 0 To dtAnswer.Columns.Count - 1
                If IsDBNull(dtAnswer.Rows(myDataTableRowIndex)(myColumnIndex)) = False Then
                    If dtAnswer.Rows(myDataTableRowIndex)(myColumnIndex) <> "" Then
                        If myItemA <> "" Then myItemA &= ", "
                        myItemA += dtAnswer.Rows(myDataTableRowIndex)(myColumnIndex)
                    End If
                End If
            Next

        End If

        'Om du glömmer att ange svar i ods-filen, så tar dettta svar bort frågan från testbanken
        If myItemA = "" Then myItemQ = ""
    End Sub

    ''' <summary>
    ''' Compares question text without regard to case, so the same word never appears twice in one
    ''' test. An empty item never matches.
    ''' </summary>
    Private Function CheckIfFoundItemExistsInTestResult(myFoundItem As String) As Boolean
        CheckIfFoundItemExistsInTestResult = False
        If dtTestResult.Rows.Count > 0 And myFoundItem <> "" Then
            For myDataRowIndex As Integer = 0 To dtTestResult.Rows.Count - 1
                If CType(dtTestResult.Rows(myDataRowIndex)("Question"), String).ToLower = myFoundItem.ToLower Then
                    Return True
                End If
            Next
        End If
    End Function

    Private Sub UpdateTestProgress()
        'Visar vilken fråga man är på (idealt sett)
        If myTestCounter = 0 Then
            lblTestProgress.Text = ""
        Else
            lblTestProgress.Text = "Question " & myTestCounter.ToString & " of " & myTestNumberOfQuestions.ToString
        End If
        lblTestProgress.BackColor = Nothing

        If Not IsNothing(dgvTestResult) Then
            'Vi måste avselektera alla rader, så att backknappen kan använda som mest en selectedrow
            If PreventGoingBackInTest Then dgvTestResult.ClearSelection()

            If dgvTestResult.SelectedRows.Count > 0 Then 'Normalt sett är det bara en rad som kan väljas åt gången
                If dgvTestResult.SelectedRows(0).DataBoundItem("Answer") = "" Then
                    tbxAnswer.ReadOnly = False
                Else
                    If Not PreventGoingBackInTest Then tbxAnswer.Text = dgvTestResult.SelectedRows(0).DataBoundItem("Answer")
                End If
            End If
        End If

    End Sub

    Private Sub UpdateTestResultDGV()
    End Sub

    Private Sub dgvTestResult_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvTestResult.CellMouseClick
        If e.RowIndex < 0 Then Exit Sub
        dgvTestResult_EnAnnanRadValdes()
    End Sub

    Private Sub dgvTestResult_KeyUp(sender As Object, e As KeyEventArgs) Handles dgvTestResult.KeyUp
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then dgvTestResult_EnAnnanRadValdes()
    End Sub

    Private Sub dgvTestResult_EnAnnanRadValdes()
    End Sub

    Private Sub dgvTestResult_Sorted(sender As Object, e As EventArgs) Handles dgvTestResult.Sorted
        If dgvTestResult.Rows.Count > 0 Then
            For myDataRowIndex As Integer = 0 To dgvTestResult.Rows.Count - 1
                'Ändrar bakgrundsfärg på Question efter hur frågan besvarades
                If dgvTestResult.Rows(myDataRowIndex).DataBoundItem("Answer") <> "" And dgvTestResult.Rows(myDataRowIndex).DataBoundItem("WrongAnswer1") = "" And dgvTestResult.Rows(myDataRowIndex).DataBoundItem("WrongAnswer2") = "" And dgvTestResult.Rows(myDataRowIndex).DataBoundItem("WrongAnswer3") = "" Then
                    dgvTestResult.Rows(myDataRowIndex).Cells("Question").Style.BackColor = Color.LightGreen
                Else
                    If dgvTestResult.Rows(myDataRowIndex).DataBoundItem("WrongAnswer1") = "" And dgvTestResult.Rows(myDataRowIndex).DataBoundItem("WrongAnswer2") = "" And dgvTestResult.Rows(myDataRowIndex).DataBoundItem("WrongAnswer3") = "" Then
                        'Återställer bakgrundsfärgen
                        dgvTestResult.Rows(myDataRowIndex).Cells("Question").Style.BackColor = Nothing
                    Else
                        dgvTestResult.Rows(myDataRowIndex).Cells("Question").Style.BackColor = Color.LightCoral
                    End If

                    'Om rätt svar efter felsvar ( = Answer är ifyllt) så ger den gul bakgrund
                    If dgvTestResult.Rows(myDataRowIndex).DataBoundItem("Answer") <> "" Then dgvTestResult.Rows(myDataRowIndex).Cells("Question").Style.BackColor = Color.Yellow
                End If

                'Färgsätter Answer snyggt med RoyalBlue om den inte är tom
                If dgvTestResult.Rows(myDataRowIndex).DataBoundItem("Answer") <> "" Then
                    dgvTestResult.Rows(myDataRowIndex).Cells("Answer").Style.ForeColor = Color.RoyalBlue
                    dgvTestResult.Rows(myDataRowIndex).Cells("Answer").Style.BackColor = Nothing
                End If

                'Färgsätter CorrectAnswers snyggt med RoyalBlue om den inte är tom
                If dgvTestResult.Rows(myDataRowIndex).DataBoundItem("CorrectAnswers") <> "" Then
                    dgvTestResult.Rows(myDataRowIndex).Cells("CorrectAnswers").Style.ForeColor = Color.RoyalBlue
                    dgvTestResult.Rows(myDataRowIndex).Cells("CorrectAnswers").Style.BackColor = Nothing
                Else
                    dgvTestResult.Rows(myDataRowIndex).Cells("CorrectAnswers").Style.ForeColor = Nothing
                    dgvTestResult.Rows(myDataRowIndex).Cells("CorrectAnswers").Style.BackColor = Nothing
                End If

            Next
        End If
    End Sub

    Private Sub tbxQuestion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbxQuestion.KeyPress
    End Sub

    Private Sub tbxAnswer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbxAnswer.KeyPress
        Dim myText As String = ""
        Dim myClueLength As Integer = 0
        Dim FoundAnswer As Boolean = False


        'Chr(13) är lika med Enter
        If e.KeyChar = ControlChars.Cr And myTestCounter > 0 And tbxAnswer.ReadOnly = False Then

            'Tar den sista icke-tomma raden och gör texten till Propercase
            ' Split at LF: Mono's TextBox ends lines with LF alone, Windows' with CR LF.
            For Each Line As String In tbxAnswer.Text.Split(vbLf)
                Line = Replace(Replace(Line, vbCr, ""), vbLf, "")
                If Trim(Line) <> "" Then
                    myText = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(Trim(Line).ToLower)
                End If
            Next

            'Kollar om svaret matchar med något av de rätta svaren
            FoundAnswer = False
            For myColumnIndex As Integer = 0 To dtAnswer.Columns.Count - 1

                If IsDBNull(dtAnswer.Rows(currentSOURCErowIndex)(myColumnIndex)) = False Then
                    ' The typed answer must equal one answer cell exactly, ignoring case, for the
                    ' current source row.
                    If dtAnswer.Rows(currentSOURCErowIndex)(myColumnIndex).ToString.ToLower = myText.ToLower Then
                        FoundAnswer = True
                        Exit For
                    End If
                End If

            Next

            'Jämför det nya svaret med svarsbanken
            If FoundAnswer = True Then
                dtTestResult.Rows(myTestCounter - 1)("Answer") = myText

                ' Scoring depends on how many wrong answers came before the right one: none gives
                ' 1 point and counts as Correct, one gives 0.5, two give 0.25, and three give
                ' nothing. For example, 6 first-try, 2 second-try, 1 third-try and 1 failed
                ' question give 6 + 1 + 0.25 = 7.25.
                If dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") = "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") = "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer3") = "" Then
                    'Det var rätt, och inga felsvar registrerades tidigare = korrekt svarat
                    myScoreCorrectA += 1
                    myTotalScore += 1
                End If

                If dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") <> "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") = "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer3") = "" Then
                    'Om det var rätt, men WA1 innehöll ett fel svar = WA1
                    myTotalScore += 0.5
                End If

                If dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") <> "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") <> "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer3") = "" Then
                    'Om det var rätt, men WA1 innehöll ett fel svar och WA2 innehöll ett fel svar = WA2
                    myTotalScore += 0.25
                End If

                ' On the last question no new question is loaded, so the finish check below still
                ' sees the last row.
                If myTestCounter <> myTestNumberOfQuestions Then NextQuestion()
            Else
                ' Wrong answers fill WA1, then WA2, then WA3. The third one reveals the correct
                ' answers and moves on.
                If dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") = "" Then
                    dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") = myText
                    myClueLength = 1
                    myScoreWA1 += 1
                ElseIf dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") = "" Then
                    dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") = myText
                    myClueLength = 2
                    myScoreWA2 += 1
                Else
                    dtTestResult.Rows(myTestCounter - 1)("WrongAnswer3") = myText
                    myClueLength = 0
                    myScoreWA3 += 1

                    dtTestResult.Rows(myTestCounter - 1)("CorrectAnswers") = "" & dtTestResult.Rows(myTestCounter - 1)("HiddenCorrectAnswers")

                    myScoreTotallyWrong += 1
                    If myTestCounter <> myTestNumberOfQuestions Then NextQuestion()
                End If

                If myClueLength = 0 Or cbxDisplayClues.Checked = False Then
                    lblAnswerHint.Text = ""
                Else
                    ' The clue shows the first myClueLength characters of the joined answer. For
                    ' "Hund, Vovve" that is "H" after the first wrong answer and "Hu" after the second.
                    lblAnswerHint.Text = "Clue: " & Microsoft.VisualBasic.Left(myItemA, myClueLength)
                End If

            End If

            dgvTestResult_Sorted("", e)
            GLOBAL_Codefactor_AutoResize_DGV(dgvTestResult)

            'Kollar om hela testet är färdigsvarat
            KollaOmTestetÄrKlart()
        End If
    End Sub

    Private Sub KollaOmTestetÄrKlart()
        'Mata ut statistiken
        lblScoreCorrectA.Text = "Correct: " & myScoreCorrectA.ToString
        lblScoreWA1.Text = "WA1: " & myScoreWA1.ToString
        lblScoreWA2.Text = "WA2: " & myScoreWA2.ToString
        lblScoreWA3.Text = "WA3: " & myScoreWA3.ToString
        ' For example, 7.25 shows as "Score: 7.25", with the culture's decimal separator.
        lblTestTotalScore.Text = "Score: " & Format(myTotalScore, "0.00")

        'Kollar om alla frågor är avklarade
        If myTestCounter = myTestNumberOfQuestions Then
            'Om senaste svaret är korrekt eller alla svarsalternativ är fyllda, då kan man spela in allt och välkomna till statistikpartyt
            If dtTestResult.Rows(myTestCounter - 1)("Answer") <> "" Or (dtTestResult.Rows(myTestCounter - 1)("WrongAnswer1") <> "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer2") <> "" And dtTestResult.Rows(myTestCounter - 1)("WrongAnswer3") <> "") Then
                tbxAnswer.ReadOnly = True
                Timer1.Stop()
                btnStartNewTest.Enabled = True
                gbxOptions.Enabled = True
                btnCancelTest.Visible = False
                btnNextQuestion.Visible = False
                lblTestProgress.Text = "Test completed   "
                lblTestProgress.BackColor = Color.LightGreen
                gbxQA.BackColor = Color.LightGreen

                If cbxAddTestToStatistics.Checked Then
                    Dim myOdsReaderWriter As New OdsReaderWriter
                    Dim myMessageAnswer As Windows.Forms.DialogResult
                    Dim myReversed As String = ""

                    ' The sheet's statistics could not be read when it was chosen.
                    If IsNothing(dtStatFile) Then
                        MsgBox("Test ready, but statistics for the test is NOT saved due to an error.", vbExclamation)
                        Exit Sub
                    End If

                    'Lägger in resultatet av testet i dtStatListOfTests
                    myDataRow = dtStatListOfTests.NewRow
                    If dtStatListOfTests.Rows.Count > 0 Then
                        If IsDBNull(dtStatListOfTests.Rows(dtStatListOfTests.Rows.Count - 1)("ID:")) Then
                            myDataRow("ID:") = "1"
                        Else
                            ' The new ID is the last row's ID plus one, e.g. 41 becomes "42", so
                            ' rows are expected in ID order.
                            myDataRow("ID:") = (CInt(dtStatListOfTests.Rows(dtStatListOfTests.Rows.Count - 1)("ID:")) + 1).ToString
                        End If
                    Else
                        myDataRow("ID:") = "1"
                    End If

                    'Om testet kördes omvänt
                    myReversed = ""
                    ' "Yes" is written only when the sheet allows reversing and the box is
                    ' checked.
                    If cbxReverseTest.Enabled = True And cbxReverseTest.Checked = True Then myReversed = "Yes"
                    myDataRow("Date:") = myTestStartTime.ToShortDateString & " " & myTestStartTime.ToLongTimeString
                    myDataRow("User:") = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(Trim(tbxYourName.Text))
                    ' Uses the span from the last timer tick, in whole seconds.
                    myDataRow("Duration:") = CInt(myTimespan.TotalSeconds)
                    myDataRow("Reversed:") = myReversed

                    myDataRow("Questions:") = myTestNumberOfQuestions.ToString
                    myDataRow("Correct:") = myScoreCorrectA.ToString
                    myDataRow("Wrong:") = myScoreTotallyWrong.ToString
                    myDataRow("Skipped:") = mySkippedQuestion.ToString
                    myDataRow("WA 1:") = myScoreWA1.ToString
                    myDataRow("WA 2:") = myScoreWA2.ToString
                    myDataRow("WA 3:") = myScoreWA3.ToString
                    dtStatListOfTests.Rows.Add(myDataRow)

                    ' When the file holds fewer than three rows, a blank row is added before the
                    ' result.
                    If dtStatFile.Rows.Count < 3 Then dtStatFile.Rows.Add(New Object() {""})
                    myDataRow = dtStatFile.NewRow
                    ' Copies by column position. The columns match because dtStatListOfTests was
                    ' copied from dtStatFile.
                    For i As Integer = 0 To dtStatListOfTests.Columns.Count - 1
                        myDataRow(i) = dtStatListOfTests.Rows(dtStatListOfTests.Rows.Count - 1)(i).ToString
                    Next
                    dtStatFile.Rows.Add(myDataRow)

                    ' Yes retries the write, No leaves the test finished but unsaved. The new rows
                    ' stay in the in-memory tables either way.
                    Do
                        Try
                            'Spara tillbaks resultaten till statistikfilen
                            dtStatFile.TableName = currentSOURCEtablename
                            myOdsReaderWriter.WriteODSstatistics(dtStatFile)

                        Catch ex As Exception
                            'Om det inte gick att spara statistiken, så frågar man om man ska försöka igen
                            myMessageAnswer = MessageBox.Show("Error while trying to save statistics:" & vbLf & ex.Message & vbLf & vbLf & "Try again?", "Try to save statistics again?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                            If myMessageAnswer = Windows.Forms.DialogResult.Yes Then
                                Continue Do
                            Else
                                MsgBox("Test ready, but statistics for the test is NOT saved due to an error.", vbExclamation)
                                Exit Sub
                            End If
                        End Try
                        Exit Do
                    Loop

                    MsgBox("Test ready!" & vbLf & vbLf & "Statistics saved.", vbInformation)
                    Exit Sub
                End If

                MsgBox("Test ready!", vbInformation)
            End If
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        GLOBAL_Codefactor_AutoResize_DGV(dgvStatListOfTests)
    End Sub

    Private Sub tbxAnswer_TextChanged(sender As Object, e As EventArgs) Handles tbxAnswer.TextChanged
        ' The Enter that submitted an answer is inserted after the key handler has cleared the
        ' box. This removes the bare line break it leaves behind.
        If Trim(tbxAnswer.Text) = vbNewLine Then tbxAnswer.Text = ""
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        myTimespan = Now.Subtract(myTestStartTime)
        lblTestStartedAtTime.Text = "Test started: " & myTestStartTime.ToShortTimeString
        ' Hours > 0 means an hour or more has passed. Seconds are zero-padded, e.g. 65 s shows as
        ' "1 min 05 sec".
        If myTimespan.Hours > 0 Then
            lblTestDuration.Text = "Duration: Way too long"
        Else
            lblTestDuration.Text = "Duration: " & myTimespan.Minutes.ToString & " min " & Microsoft.VisualBasic.Right("00" & myTimespan.Seconds.ToString, 2) & " sec"
        End If

    End Sub

    ''' <summary>
    ''' A name is needed only when the test is saved to the statistics.
    ''' </summary>
    Private Sub cbxAddTestToStatistics_CheckedChanged(sender As Object, e As EventArgs) Handles cbxAddTestToStatistics.CheckedChanged
        tbxYourName.Enabled = cbxAddTestToStatistics.Checked
    End Sub

    Private Sub cbxBetweenDates_CheckedChanged(sender As Object, e As EventArgs) Handles cbxBetweenDates.CheckedChanged
        DateTimePicker1.Visible = cbxBetweenDates.Checked
        DateTimePicker2.Visible = cbxBetweenDates.Checked
    End Sub
End Class
