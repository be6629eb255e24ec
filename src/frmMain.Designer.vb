<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArkivToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvslutaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HjälpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OmIssusSpråkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbxOptions = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ddlTests = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPreviousQuestion = New System.Windows.Forms.Button()
        Me.tbxNumberOfQuestions = New System.Windows.Forms.TextBox()
        Me.lblNumerOfQuestions = New System.Windows.Forms.Label()
        Me.cbxChooseWordsRandomly = New System.Windows.Forms.CheckBox()
        Me.tbxYourName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxAddTestToStatistics = New System.Windows.Forms.CheckBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.lblNumberOuestions = New System.Windows.Forms.Label()
        Me.btnChooseFile = New System.Windows.Forms.Button()
        Me.gbxQA = New System.Windows.Forms.GroupBox()
        Me.tbxAnswer = New System.Windows.Forms.TextBox()
        Me.tbxQuestion = New System.Windows.Forms.TextBox()
        Me.lblTestTotalScore = New System.Windows.Forms.Label()
        Me.lblScoreWA3 = New System.Windows.Forms.Label()
        Me.lblScoreWA2 = New System.Windows.Forms.Label()
        Me.lblScoreWA1 = New System.Windows.Forms.Label()
        Me.lblTestDuration = New System.Windows.Forms.Label()
        Me.lblTestStartedAtTime = New System.Windows.Forms.Label()
        Me.lblScoreCorrectA = New System.Windows.Forms.Label()
        Me.lblAnswerHint = New System.Windows.Forms.Label()
        Me.lblTestProgress = New System.Windows.Forms.Label()
        Me.lblAnswer = New System.Windows.Forms.Label()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.btnNextQuestion = New System.Windows.Forms.Button()
        Me.btnCancelTest = New System.Windows.Forms.Button()
        Me.btnStartNewTest = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.dgvTestResult = New System.Windows.Forms.DataGridView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.gbxQA2 = New System.Windows.Forms.GroupBox()
        Me.tbxDataSource = New System.Windows.Forms.TextBox()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvStatTopHighscore = New System.Windows.Forms.DataGridView()
        Me.lblTopHighScores = New System.Windows.Forms.Label()
        Me.dgvStatLangs = New System.Windows.Forms.DataGridView()
        Me.lblStatLangs = New System.Windows.Forms.Label()
        Me.cbxBetweenDates = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lblStatListOfTests = New System.Windows.Forms.Label()
        Me.dgvStatListOfTests = New System.Windows.Forms.DataGridView()
        Me.cbxReverseTest = New System.Windows.Forms.CheckBox()
        Me.cbxDisplayClues = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1.SuspendLayout()
        Me.gbxOptions.SuspendLayout()
        Me.gbxQA.SuspendLayout()
        CType(Me.dgvTestResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxQA2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvStatTopHighscore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvStatLangs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvStatListOfTests, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArkivToolStripMenuItem, Me.HjälpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(986, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArkivToolStripMenuItem
        '
        Me.ArkivToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AvslutaToolStripMenuItem})
        Me.ArkivToolStripMenuItem.Name = "ArkivToolStripMenuItem"
        Me.ArkivToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.ArkivToolStripMenuItem.Text = "File"
        '
        'AvslutaToolStripMenuItem
        '
        Me.AvslutaToolStripMenuItem.Name = "AvslutaToolStripMenuItem"
        Me.AvslutaToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.AvslutaToolStripMenuItem.Text = "Exit"
        '
        'HjälpToolStripMenuItem
        '
        Me.HjälpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OmIssusSpråkToolStripMenuItem})
        Me.HjälpToolStripMenuItem.Name = "HjälpToolStripMenuItem"
        Me.HjälpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HjälpToolStripMenuItem.Text = "Help"
        '
        'OmIssusSpråkToolStripMenuItem
        '
        Me.OmIssusSpråkToolStripMenuItem.Name = "OmIssusSpråkToolStripMenuItem"
        Me.OmIssusSpråkToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.OmIssusSpråkToolStripMenuItem.Text = "About Pelsario's språk"
        '
        'gbxOptions
        '
        Me.gbxOptions.BackColor = System.Drawing.Color.LightGray
        Me.gbxOptions.Controls.Add(Me.cbxDisplayClues)
        Me.gbxOptions.Controls.Add(Me.cbxReverseTest)
        Me.gbxOptions.Controls.Add(Me.Label5)
        Me.gbxOptions.Controls.Add(Me.ddlTests)
        Me.gbxOptions.Controls.Add(Me.Label1)
        Me.gbxOptions.Controls.Add(Me.btnPreviousQuestion)
        Me.gbxOptions.Controls.Add(Me.tbxNumberOfQuestions)
        Me.gbxOptions.Controls.Add(Me.lblNumerOfQuestions)
        Me.gbxOptions.Controls.Add(Me.cbxChooseWordsRandomly)
        Me.gbxOptions.Location = New System.Drawing.Point(12, 83)
        Me.gbxOptions.Name = "gbxOptions"
        Me.gbxOptions.Size = New System.Drawing.Size(302, 291)
        Me.gbxOptions.TabIndex = 1
        Me.gbxOptions.TabStop = False
        Me.gbxOptions.Text = "Options"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(101, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Test name"
        '
        'ddlTests
        '
        Me.ddlTests.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.ddlTests.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ddlTests.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTests.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ddlTests.FormattingEnabled = True
        Me.ddlTests.Location = New System.Drawing.Point(104, 170)
        Me.ddlTests.Name = "ddlTests"
        Me.ddlTests.Size = New System.Drawing.Size(121, 21)
        Me.ddlTests.TabIndex = 28
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Choose test"
        '
        'btnPreviousQuestion
        '
        Me.btnPreviousQuestion.Location = New System.Drawing.Point(99, 5)
        Me.btnPreviousQuestion.Name = "btnPreviousQuestion"
        Me.btnPreviousQuestion.Size = New System.Drawing.Size(126, 23)
        Me.btnPreviousQuestion.TabIndex = 26
        Me.btnPreviousQuestion.Text = "<- Previous question"
        Me.btnPreviousQuestion.UseVisualStyleBackColor = True
        '
        'tbxNumberOfQuestions
        '
        Me.tbxNumberOfQuestions.Location = New System.Drawing.Point(164, 127)
        Me.tbxNumberOfQuestions.MaxLength = 10
        Me.tbxNumberOfQuestions.Name = "tbxNumberOfQuestions"
        Me.tbxNumberOfQuestions.Size = New System.Drawing.Size(61, 20)
        Me.tbxNumberOfQuestions.TabIndex = 6
        Me.tbxNumberOfQuestions.Text = "25"
        '
        'lblNumerOfQuestions
        '
        Me.lblNumerOfQuestions.AutoSize = True
        Me.lblNumerOfQuestions.Location = New System.Drawing.Point(28, 130)
        Me.lblNumerOfQuestions.Name = "lblNumerOfQuestions"
        Me.lblNumerOfQuestions.Size = New System.Drawing.Size(104, 13)
        Me.lblNumerOfQuestions.TabIndex = 3
        Me.lblNumerOfQuestions.Text = "Number of questions"
        '
        'cbxChooseWordsRandomly
        '
        Me.cbxChooseWordsRandomly.AutoSize = True
        Me.cbxChooseWordsRandomly.Checked = True
        Me.cbxChooseWordsRandomly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxChooseWordsRandomly.Location = New System.Drawing.Point(11, 36)
        Me.cbxChooseWordsRandomly.Name = "cbxChooseWordsRandomly"
        Me.cbxChooseWordsRandomly.Size = New System.Drawing.Size(107, 17)
        Me.cbxChooseWordsRandomly.TabIndex = 0
        Me.cbxChooseWordsRandomly.Text = "Choose randomly"
        Me.cbxChooseWordsRandomly.UseVisualStyleBackColor = True
        '
        'tbxYourName
        '
        Me.tbxYourName.Location = New System.Drawing.Point(102, 33)
        Me.tbxYourName.MaxLength = 200
        Me.tbxYourName.Name = "tbxYourName"
        Me.tbxYourName.Size = New System.Drawing.Size(182, 20)
        Me.tbxYourName.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Your name"
        '
        'cbxAddTestToStatistics
        '
        Me.cbxAddTestToStatistics.AutoSize = True
        Me.cbxAddTestToStatistics.Checked = True
        Me.cbxAddTestToStatistics.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxAddTestToStatistics.Location = New System.Drawing.Point(21, 16)
        Me.cbxAddTestToStatistics.Name = "cbxAddTestToStatistics"
        Me.cbxAddTestToStatistics.Size = New System.Drawing.Size(120, 17)
        Me.cbxAddTestToStatistics.TabIndex = 7
        Me.cbxAddTestToStatistics.Text = "Add test to statistics"
        Me.cbxAddTestToStatistics.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(346, 26)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(92, 23)
        Me.btnTest.TabIndex = 21
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        Me.btnTest.Visible = False
        '
        'lblNumberOuestions
        '
        Me.lblNumberOuestions.Location = New System.Drawing.Point(511, 33)
        Me.lblNumberOuestions.Name = "lblNumberOuestions"
        Me.lblNumberOuestions.Size = New System.Drawing.Size(360, 13)
        Me.lblNumberOuestions.TabIndex = 20
        Me.lblNumberOuestions.Text = "Questions found: 0"
        Me.lblNumberOuestions.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnChooseFile
        '
        Me.btnChooseFile.Location = New System.Drawing.Point(877, 48)
        Me.btnChooseFile.Name = "btnChooseFile"
        Me.btnChooseFile.Size = New System.Drawing.Size(92, 23)
        Me.btnChooseFile.TabIndex = 15
        Me.btnChooseFile.Text = "Choose file"
        Me.btnChooseFile.UseVisualStyleBackColor = True
        '
        'gbxQA
        '
        Me.gbxQA.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gbxQA.Controls.Add(Me.tbxAnswer)
        Me.gbxQA.Controls.Add(Me.tbxQuestion)
        Me.gbxQA.Controls.Add(Me.lblTestTotalScore)
        Me.gbxQA.Controls.Add(Me.lblScoreWA3)
        Me.gbxQA.Controls.Add(Me.lblScoreWA2)
        Me.gbxQA.Controls.Add(Me.lblScoreWA1)
        Me.gbxQA.Controls.Add(Me.lblTestDuration)
        Me.gbxQA.Controls.Add(Me.lblTestStartedAtTime)
        Me.gbxQA.Controls.Add(Me.lblScoreCorrectA)
        Me.gbxQA.Controls.Add(Me.lblAnswerHint)
        Me.gbxQA.Controls.Add(Me.lblTestProgress)
        Me.gbxQA.Controls.Add(Me.lblAnswer)
        Me.gbxQA.Controls.Add(Me.lblQuestion)
        Me.gbxQA.Location = New System.Drawing.Point(336, 208)
        Me.gbxQA.Name = "gbxQA"
        Me.gbxQA.Size = New System.Drawing.Size(633, 166)
        Me.gbxQA.TabIndex = 3
        Me.gbxQA.TabStop = False
        '
        'tbxAnswer
        '
        Me.tbxAnswer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbxAnswer.Location = New System.Drawing.Point(322, 33)
        Me.tbxAnswer.MaxLength = 1000
        Me.tbxAnswer.Multiline = True
        Me.tbxAnswer.Name = "tbxAnswer"
        Me.tbxAnswer.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbxAnswer.Size = New System.Drawing.Size(301, 98)
        Me.tbxAnswer.TabIndex = 23
        '
        'tbxQuestion
        '
        Me.tbxQuestion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbxQuestion.Location = New System.Drawing.Point(21, 33)
        Me.tbxQuestion.MaxLength = 1000
        Me.tbxQuestion.Multiline = True
        Me.tbxQuestion.Name = "tbxQuestion"
        Me.tbxQuestion.ReadOnly = True
        Me.tbxQuestion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbxQuestion.Size = New System.Drawing.Size(263, 98)
        Me.tbxQuestion.TabIndex = 22
        '
        'lblTestTotalScore
        '
        Me.lblTestTotalScore.AutoSize = True
        Me.lblTestTotalScore.Location = New System.Drawing.Point(393, 134)
        Me.lblTestTotalScore.Name = "lblTestTotalScore"
        Me.lblTestTotalScore.Size = New System.Drawing.Size(56, 13)
        Me.lblTestTotalScore.TabIndex = 36
        Me.lblTestTotalScore.Text = "Score: 1,5"
        '
        'lblScoreWA3
        '
        Me.lblScoreWA3.AutoSize = True
        Me.lblScoreWA3.ForeColor = System.Drawing.Color.DarkRed
        Me.lblScoreWA3.Location = New System.Drawing.Point(574, 134)
        Me.lblScoreWA3.Name = "lblScoreWA3"
        Me.lblScoreWA3.Size = New System.Drawing.Size(49, 13)
        Me.lblScoreWA3.TabIndex = 35
        Me.lblScoreWA3.Text = "WA3: 23"
        '
        'lblScoreWA2
        '
        Me.lblScoreWA2.AutoSize = True
        Me.lblScoreWA2.ForeColor = System.Drawing.Color.DarkRed
        Me.lblScoreWA2.Location = New System.Drawing.Point(519, 134)
        Me.lblScoreWA2.Name = "lblScoreWA2"
        Me.lblScoreWA2.Size = New System.Drawing.Size(49, 13)
        Me.lblScoreWA2.TabIndex = 34
        Me.lblScoreWA2.Text = "WA2: 23"
        '
        'lblScoreWA1
        '
        Me.lblScoreWA1.AutoSize = True
        Me.lblScoreWA1.ForeColor = System.Drawing.Color.DarkRed
        Me.lblScoreWA1.Location = New System.Drawing.Point(464, 134)
        Me.lblScoreWA1.Name = "lblScoreWA1"
        Me.lblScoreWA1.Size = New System.Drawing.Size(49, 13)
        Me.lblScoreWA1.TabIndex = 33
        Me.lblScoreWA1.Text = "WA1: 23"
        '
        'lblTestDuration
        '
        Me.lblTestDuration.Location = New System.Drawing.Point(159, 134)
        Me.lblTestDuration.Name = "lblTestDuration"
        Me.lblTestDuration.Size = New System.Drawing.Size(125, 13)
        Me.lblTestDuration.TabIndex = 32
        Me.lblTestDuration.Text = "Duration: 20 min 32 sec"
        Me.lblTestDuration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTestStartedAtTime
        '
        Me.lblTestStartedAtTime.AutoSize = True
        Me.lblTestStartedAtTime.Location = New System.Drawing.Point(18, 134)
        Me.lblTestStartedAtTime.Name = "lblTestStartedAtTime"
        Me.lblTestStartedAtTime.Size = New System.Drawing.Size(111, 13)
        Me.lblTestStartedAtTime.TabIndex = 31
        Me.lblTestStartedAtTime.Text = "Test started: 09:56:37"
        '
        'lblScoreCorrectA
        '
        Me.lblScoreCorrectA.AutoSize = True
        Me.lblScoreCorrectA.Location = New System.Drawing.Point(319, 134)
        Me.lblScoreCorrectA.Name = "lblScoreCorrectA"
        Me.lblScoreCorrectA.Size = New System.Drawing.Size(59, 13)
        Me.lblScoreCorrectA.TabIndex = 30
        Me.lblScoreCorrectA.Text = "Correct: 23"
        '
        'lblAnswerHint
        '
        Me.lblAnswerHint.Location = New System.Drawing.Point(541, 15)
        Me.lblAnswerHint.Name = "lblAnswerHint"
        Me.lblAnswerHint.Size = New System.Drawing.Size(82, 13)
        Me.lblAnswerHint.TabIndex = 29
        Me.lblAnswerHint.Text = "Hint"
        Me.lblAnswerHint.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTestProgress
        '
        Me.lblTestProgress.Location = New System.Drawing.Point(192, 15)
        Me.lblTestProgress.Name = "lblTestProgress"
        Me.lblTestProgress.Size = New System.Drawing.Size(92, 13)
        Me.lblTestProgress.TabIndex = 28
        Me.lblTestProgress.Text = "Question x of xx"
        Me.lblTestProgress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAnswer
        '
        Me.lblAnswer.AutoSize = True
        Me.lblAnswer.Location = New System.Drawing.Point(319, 15)
        Me.lblAnswer.Name = "lblAnswer"
        Me.lblAnswer.Size = New System.Drawing.Size(45, 13)
        Me.lblAnswer.TabIndex = 21
        Me.lblAnswer.Text = "Answer:"
        '
        'lblQuestion
        '
        Me.lblQuestion.AutoSize = True
        Me.lblQuestion.Location = New System.Drawing.Point(18, 15)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(52, 13)
        Me.lblQuestion.TabIndex = 20
        Me.lblQuestion.Text = "Question:"
        '
        'btnNextQuestion
        '
        Me.btnNextQuestion.Location = New System.Drawing.Point(467, 58)
        Me.btnNextQuestion.Name = "btnNextQuestion"
        Me.btnNextQuestion.Size = New System.Drawing.Size(156, 32)
        Me.btnNextQuestion.TabIndex = 27
        Me.btnNextQuestion.Text = "Skip to next question ->"
        Me.btnNextQuestion.UseVisualStyleBackColor = True
        '
        'btnCancelTest
        '
        Me.btnCancelTest.Location = New System.Drawing.Point(119, 60)
        Me.btnCancelTest.Name = "btnCancelTest"
        Me.btnCancelTest.Size = New System.Drawing.Size(92, 32)
        Me.btnCancelTest.TabIndex = 25
        Me.btnCancelTest.Text = "Cancel test"
        Me.btnCancelTest.UseVisualStyleBackColor = True
        '
        'btnStartNewTest
        '
        Me.btnStartNewTest.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnStartNewTest.ForeColor = System.Drawing.Color.LightGoldenrodYellow
        Me.btnStartNewTest.Location = New System.Drawing.Point(21, 60)
        Me.btnStartNewTest.Name = "btnStartNewTest"
        Me.btnStartNewTest.Size = New System.Drawing.Size(92, 32)
        Me.btnStartNewTest.TabIndex = 21
        Me.btnStartNewTest.Text = "Start new test"
        Me.btnStartNewTest.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'dgvTestResult
        '
        Me.dgvTestResult.AllowUserToAddRows = False
        Me.dgvTestResult.AllowUserToDeleteRows = False
        Me.dgvTestResult.AllowUserToResizeColumns = False
        Me.dgvTestResult.AllowUserToResizeRows = False
        Me.dgvTestResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTestResult.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvTestResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTestResult.Location = New System.Drawing.Point(6, 6)
        Me.dgvTestResult.MultiSelect = False
        Me.dgvTestResult.Name = "dgvTestResult"
        Me.dgvTestResult.ReadOnly = True
        Me.dgvTestResult.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvTestResult.RowTemplate.Height = 20
        Me.dgvTestResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTestResult.Size = New System.Drawing.Size(937, 268)
        Me.dgvTestResult.TabIndex = 275
        '
        'gbxQA2
        '
        Me.gbxQA2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.gbxQA2.Controls.Add(Me.btnNextQuestion)
        Me.gbxQA2.Controls.Add(Me.btnStartNewTest)
        Me.gbxQA2.Controls.Add(Me.btnTest)
        Me.gbxQA2.Controls.Add(Me.btnCancelTest)
        Me.gbxQA2.Controls.Add(Me.cbxAddTestToStatistics)
        Me.gbxQA2.Controls.Add(Me.Label2)
        Me.gbxQA2.Controls.Add(Me.tbxYourName)
        Me.gbxQA2.Location = New System.Drawing.Point(336, 83)
        Me.gbxQA2.Name = "gbxQA2"
        Me.gbxQA2.Size = New System.Drawing.Size(633, 100)
        Me.gbxQA2.TabIndex = 5
        Me.gbxQA2.TabStop = False
        '
        'tbxDataSource
        '
        Me.tbxDataSource.BackColor = System.Drawing.Color.Yellow
        Me.tbxDataSource.Location = New System.Drawing.Point(12, 49)
        Me.tbxDataSource.MaxLength = 20000
        Me.tbxDataSource.Name = "tbxDataSource"
        Me.tbxDataSource.ReadOnly = True
        Me.tbxDataSource.Size = New System.Drawing.Size(859, 20)
        Me.tbxDataSource.TabIndex = 27
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Location = New System.Drawing.Point(9, 33)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(68, 13)
        Me.lblDataSource.TabIndex = 28
        Me.lblDataSource.Text = "Data source:"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 393)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(957, 310)
        Me.TabControl1.TabIndex = 29
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgvTestResult)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(949, 284)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Test result"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgvStatTopHighscore)
        Me.TabPage2.Controls.Add(Me.lblTopHighScores)
        Me.TabPage2.Controls.Add(Me.dgvStatLangs)
        Me.TabPage2.Controls.Add(Me.lblStatLangs)
        Me.TabPage2.Controls.Add(Me.cbxBetweenDates)
        Me.TabPage2.Controls.Add(Me.DateTimePicker2)
        Me.TabPage2.Controls.Add(Me.DateTimePicker1)
        Me.TabPage2.Controls.Add(Me.lblStatListOfTests)
        Me.TabPage2.Controls.Add(Me.dgvStatListOfTests)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(949, 284)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Statistics"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgvStatTopHighscore
        '
        Me.dgvStatTopHighscore.AllowUserToAddRows = False
        Me.dgvStatTopHighscore.AllowUserToDeleteRows = False
        Me.dgvStatTopHighscore.AllowUserToResizeColumns = False
        Me.dgvStatTopHighscore.AllowUserToResizeRows = False
        Me.dgvStatTopHighscore.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvStatTopHighscore.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStatTopHighscore.Location = New System.Drawing.Point(9, 28)
        Me.dgvStatTopHighscore.MultiSelect = False
        Me.dgvStatTopHighscore.Name = "dgvStatTopHighscore"
        Me.dgvStatTopHighscore.ReadOnly = True
        Me.dgvStatTopHighscore.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvStatTopHighscore.RowTemplate.Height = 20
        Me.dgvStatTopHighscore.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStatTopHighscore.Size = New System.Drawing.Size(227, 82)
        Me.dgvStatTopHighscore.TabIndex = 285
        '
        'lblTopHighScores
        '
        Me.lblTopHighScores.AutoSize = True
        Me.lblTopHighScores.Location = New System.Drawing.Point(6, 12)
        Me.lblTopHighScores.Name = "lblTopHighScores"
        Me.lblTopHighScores.Size = New System.Drawing.Size(75, 13)
        Me.lblTopHighScores.TabIndex = 284
        Me.lblTopHighScores.Text = "Top highscore"
        '
        'dgvStatLangs
        '
        Me.dgvStatLangs.AllowUserToAddRows = False
        Me.dgvStatLangs.AllowUserToDeleteRows = False
        Me.dgvStatLangs.AllowUserToResizeColumns = False
        Me.dgvStatLangs.AllowUserToResizeRows = False
        Me.dgvStatLangs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvStatLangs.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvStatLangs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStatLangs.Location = New System.Drawing.Point(6, 142)
        Me.dgvStatLangs.MultiSelect = False
        Me.dgvStatLangs.Name = "dgvStatLangs"
        Me.dgvStatLangs.ReadOnly = True
        Me.dgvStatLangs.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvStatLangs.RowTemplate.Height = 20
        Me.dgvStatLangs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStatLangs.Size = New System.Drawing.Size(230, 136)
        Me.dgvStatLangs.TabIndex = 283
        '
        'lblStatLangs
        '
        Me.lblStatLangs.AutoSize = True
        Me.lblStatLangs.Location = New System.Drawing.Point(6, 126)
        Me.lblStatLangs.Name = "lblStatLangs"
        Me.lblStatLangs.Size = New System.Drawing.Size(60, 13)
        Me.lblStatLangs.TabIndex = 282
        Me.lblStatLangs.Text = "Languages"
        '
        'cbxBetweenDates
        '
        Me.cbxBetweenDates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxBetweenDates.AutoSize = True
        Me.cbxBetweenDates.Location = New System.Drawing.Point(471, 8)
        Me.cbxBetweenDates.Name = "cbxBetweenDates"
        Me.cbxBetweenDates.Size = New System.Drawing.Size(97, 17)
        Me.cbxBetweenDates.TabIndex = 281
        Me.cbxBetweenDates.Text = "Between dates"
        Me.cbxBetweenDates.UseVisualStyleBackColor = True
        Me.cbxBetweenDates.Visible = False
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker2.Location = New System.Drawing.Point(773, 6)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(170, 20)
        Me.DateTimePicker2.TabIndex = 280
        Me.DateTimePicker2.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker1.Location = New System.Drawing.Point(586, 6)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(170, 20)
        Me.DateTimePicker1.TabIndex = 279
        Me.DateTimePicker1.Visible = False
        '
        'lblStatListOfTests
        '
        Me.lblStatListOfTests.AutoSize = True
        Me.lblStatListOfTests.Location = New System.Drawing.Point(242, 12)
        Me.lblStatListOfTests.Name = "lblStatListOfTests"
        Me.lblStatListOfTests.Size = New System.Drawing.Size(132, 13)
        Me.lblStatListOfTests.TabIndex = 277
        Me.lblStatListOfTests.Text = "List of tests in the statistics"
        '
        'dgvStatListOfTests
        '
        Me.dgvStatListOfTests.AllowUserToAddRows = False
        Me.dgvStatListOfTests.AllowUserToDeleteRows = False
        Me.dgvStatListOfTests.AllowUserToResizeColumns = False
        Me.dgvStatListOfTests.AllowUserToResizeRows = False
        Me.dgvStatListOfTests.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvStatListOfTests.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvStatListOfTests.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStatListOfTests.Location = New System.Drawing.Point(246, 28)
        Me.dgvStatListOfTests.MultiSelect = False
        Me.dgvStatListOfTests.Name = "dgvStatListOfTests"
        Me.dgvStatListOfTests.ReadOnly = True
        Me.dgvStatListOfTests.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvStatListOfTests.RowTemplate.Height = 20
        Me.dgvStatListOfTests.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStatListOfTests.Size = New System.Drawing.Size(697, 250)
        Me.dgvStatListOfTests.TabIndex = 276
        '
        'cbxReverseTest
        '
        Me.cbxReverseTest.AutoSize = True
        Me.cbxReverseTest.Location = New System.Drawing.Point(11, 84)
        Me.cbxReverseTest.Name = "cbxReverseTest"
        Me.cbxReverseTest.Size = New System.Drawing.Size(86, 17)
        Me.cbxReverseTest.TabIndex = 30
        Me.cbxReverseTest.Text = "Reverse test"
        Me.cbxReverseTest.UseVisualStyleBackColor = True
        '
        'cbxDisplayClues
        '
        Me.cbxDisplayClues.AutoSize = True
        Me.cbxDisplayClues.Location = New System.Drawing.Point(11, 60)
        Me.cbxDisplayClues.Name = "cbxDisplayClues"
        Me.cbxDisplayClues.Size = New System.Drawing.Size(186, 17)
        Me.cbxDisplayClues.TabIndex = 31
        Me.cbxDisplayClues.Text = "Display clues when wrong answer"
        Me.cbxDisplayClues.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(986, 715)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.tbxDataSource)
        Me.Controls.Add(Me.lblNumberOuestions)
        Me.Controls.Add(Me.gbxQA2)
        Me.Controls.Add(Me.btnChooseFile)
        Me.Controls.Add(Me.gbxQA)
        Me.Controls.Add(Me.gbxOptions)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pelsario test"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.gbxOptions.ResumeLayout(False)
        Me.gbxOptions.PerformLayout()
        Me.gbxQA.ResumeLayout(False)
        Me.gbxQA.PerformLayout()
        CType(Me.dgvTestResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxQA2.ResumeLayout(False)
        Me.gbxQA2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgvStatTopHighscore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvStatLangs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvStatListOfTests, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ArkivToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvslutaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HjälpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OmIssusSpråkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbxOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cbxChooseWordsRandomly As System.Windows.Forms.CheckBox
    Friend WithEvents tbxYourName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxAddTestToStatistics As System.Windows.Forms.CheckBox
    Friend WithEvents btnChooseFile As System.Windows.Forms.Button
    Friend WithEvents gbxQA As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblNumberOuestions As System.Windows.Forms.Label
    Friend WithEvents tbxAnswer As System.Windows.Forms.TextBox
    Friend WithEvents tbxQuestion As System.Windows.Forms.TextBox
    Friend WithEvents lblAnswer As System.Windows.Forms.Label
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents lblTestProgress As System.Windows.Forms.Label
    Friend WithEvents btnNextQuestion As System.Windows.Forms.Button
    Friend WithEvents btnPreviousQuestion As System.Windows.Forms.Button
    Friend WithEvents btnCancelTest As System.Windows.Forms.Button
    Friend WithEvents btnStartNewTest As System.Windows.Forms.Button
    Friend WithEvents dgvTestResult As System.Windows.Forms.DataGridView
    Friend WithEvents lblAnswerHint As System.Windows.Forms.Label
    Friend WithEvents lblScoreCorrectA As System.Windows.Forms.Label
    Friend WithEvents lblTestDuration As System.Windows.Forms.Label
    Friend WithEvents lblTestStartedAtTime As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblScoreWA3 As System.Windows.Forms.Label
    Friend WithEvents lblScoreWA2 As System.Windows.Forms.Label
    Friend WithEvents lblScoreWA1 As System.Windows.Forms.Label
    Friend WithEvents lblTestTotalScore As System.Windows.Forms.Label
    Friend WithEvents gbxQA2 As System.Windows.Forms.GroupBox
    Friend WithEvents tbxDataSource As System.Windows.Forms.TextBox
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cbxBetweenDates As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStatListOfTests As System.Windows.Forms.Label
    Friend WithEvents dgvStatListOfTests As System.Windows.Forms.DataGridView
    Friend WithEvents dgvStatLangs As System.Windows.Forms.DataGridView
    Friend WithEvents lblStatLangs As System.Windows.Forms.Label
    Friend WithEvents dgvStatTopHighscore As System.Windows.Forms.DataGridView
    Friend WithEvents lblTopHighScores As System.Windows.Forms.Label
    Friend WithEvents tbxNumberOfQuestions As TextBox
    Friend WithEvents lblNumerOfQuestions As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ddlTests As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cbxReverseTest As System.Windows.Forms.CheckBox
    Friend WithEvents cbxDisplayClues As CheckBox
End Class
