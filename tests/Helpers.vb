Imports System.IO
Imports System.IO.Compression
Imports System.Reflection

'Windows Forms and the current folder are shared by the whole process: the tests run one at a time
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared by the tests: a temporary working folder, small .ods files, the main window as the
''' program opens it, and a watcher that answers message boxes and dialogs.
''' </summary>
Public Module Helpers

    ''' <summary>
    ''' A new temporary folder, made the current folder and the home of the user settings, that
    ''' holds the statistics template as the build output folder does.
    ''' </summary>
    Public Function NewWorkFolder() As String
        Dim myFolder As String = Path.Combine(Path.GetTempPath(), "cysalin-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(myFolder)
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "Pelsario test.dat"), Path.Combine(myFolder, "Pelsario test.dat"))
        Directory.SetCurrentDirectory(myFolder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", myFolder)
        Return myFolder
    End Function

    ''' <summary>Writes an .ods file whose spreadsheet holds the given table:table elements.</summary>
    Public Sub WriteOds(ByVal myPath As String, ByVal myTables As String)
        Using myZip As ZipArchive = ZipFile.Open(myPath, ZipArchiveMode.Create)
            Using myWriter As New StreamWriter(myZip.CreateEntry("mimetype").Open())
                myWriter.Write("application/vnd.oasis.opendocument.spreadsheet")
            End Using
            Using myWriter As New StreamWriter(myZip.CreateEntry("content.xml").Open())
                myWriter.Write("<office:document-content xmlns:office=""urn:oasis:names:tc:opendocument:xmlns:office:1.0"" xmlns:table=""urn:oasis:names:tc:opendocument:xmlns:table:1.0"" xmlns:text=""urn:oasis:names:tc:opendocument:xmlns:text:1.0""><office:body><office:spreadsheet>" & myTables & "</office:spreadsheet></office:body></office:document-content>")
            End Using
        End Using
    End Sub

    ''' <summary>A sheet of plain rows; each row is its cells' texts, Nothing for an empty cell.</summary>
    Public Function Sheet(ByVal myName As String, ByVal ParamArray myRows As String()()) As String
        Dim myXml As String = "<table:table table:name=""" & myName & """>"
        For Each myRow As String() In myRows
            myXml &= "<table:table-row>"
            For Each myCell As String In myRow
                myXml &= If(myCell Is Nothing, "<table:table-cell/>", "<table:table-cell><text:p>" & myCell & "</text:p></table:table-cell>")
            Next
            myXml &= "</table:table-row>"
        Next
        Return myXml & "</table:table>"
    End Function

    ''' <summary>A sheet with tagged, untagged and ragged columns and a row whose first cell is empty.</summary>
    Public ReadOnly Animals As String = Sheet("Animals", {"*Question", "*Answer", "Comment", "* answer 2"}, {"Dog", "Hund", "pet", "Vovve"}, {"Cat", "Katt"}, {Nothing, "Orphan"}, {"Horse", "Hest"}, {"Cow", "Ko"})

    ''' <summary>A sheet whose header marks it reversable.</summary>
    Public ReadOnly Colours As String = Sheet("Colours", {"*Question", "*Answer", "(Reversable)"}, {"Red", "Rod"}, {"Blue", "Bla"}, {"Green", "Gron"})

    ''' <summary>Starts the program on a new words.ods of the given sheets, the last file used.</summary>
    Public Function ShowMainOn(ByVal ParamArray mySheets As String()) As frmMain
        Dim myPath As String = Path.Combine(NewWorkFolder(), "words.ods")
        WriteOds(myPath, String.Concat(mySheets))
        Global.Cysalin.My.Settings.FilePath = myPath
        Return ShowMain()
    End Function

    ''' <summary>Creates and shows the main window as the program does, and lets it finish starting.</summary>
    Public Function ShowMain() As frmMain
        Dim myForm As New frmMain
        myForm.Show()
        Application.DoEvents()
        Return myForm
    End Function

    ''' <summary>
    ''' Sets the options and clicks "Start new test": with a name the test goes to the statistics,
    ''' without one it does not.
    ''' </summary>
    Public Sub StartTest(ByVal myForm As frmMain, ByVal myCount As String, Optional ByVal myRandom As Boolean = False, Optional ByVal myName As String = Nothing)
        myForm.tbxNumberOfQuestions.Text = myCount
        myForm.cbxChooseWordsRandomly.Checked = myRandom
        myForm.cbxAddTestToStatistics.Checked = myName IsNot Nothing
        myForm.tbxYourName.Text = myName
        myForm.btnStartNewTest.PerformClick()
    End Sub

    ''' <summary>
    ''' Types each answer and presses Enter, as a user does: the key handler sees the text first,
    ''' then the box takes the line break, a bare LF under Mono.
    ''' </summary>
    Public Sub Answer(ByVal myForm As frmMain, ByVal ParamArray myAnswers As String())
        For Each myText As String In myAnswers
            myForm.tbxAnswer.AppendText(myText)
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(myForm.tbxAnswer, {New KeyPressEventArgs(ChrW(13))})
            If Not myForm.tbxAnswer.ReadOnly Then myForm.tbxAnswer.AppendText(Environment.NewLine)
        Next
    End Sub

    ''' <summary>A cell of the test result grid, such as "Question" or "WrongAnswer1", by row.</summary>
    Public Function Result(ByVal myForm As frmMain, ByVal myRow As Integer, ByVal myColumn As String) As String
        Return CStr(CType(myForm.dgvTestResult.Rows(myRow).DataBoundItem, DataRowView)(myColumn))
    End Function

    ''' <summary>Answers the open-file dialog with the file, as a user types its path and clicks Open.</summary>
    Public Function OpenFile(ByVal myPath As String) As Action(Of Form)
        Return Sub(myDialog)
                   Dim myControls As IEnumerable(Of Control) = myDialog.Controls.Cast(Of Control)
                   myControls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = myPath
                   myControls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' While it lives, notes the text of each modal form that opens (a message box's message or
    ''' a dialog's title) and closes it as with the close button; a dialog that is not a message
    ''' box goes to the answer instead, when one is given, which must close it.
    ''' </summary>
    Public Class ModalWatcher
        Implements IDisposable

        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly myAnswer As Action(Of Form)
        Private ReadOnly mySeen As New List(Of Form)
        Private ReadOnly myTimer As New Timer With {.Interval = 50}

        Public Sub New(Optional ByVal answer As Action(Of Form) = Nothing)
            myAnswer = If(answer, Sub(myForm) myForm.Close())
            AddHandler myTimer.Tick, AddressOf Tick
            myTimer.Start()
        End Sub

        Private Sub Tick(sender As Object, e As EventArgs)
            For Each myForm As Form In Application.OpenForms.Cast(Of Form).ToList
                If myForm.Modal And Not mySeen.Contains(myForm) Then
                    mySeen.Add(myForm)
                    'Mono's message box keeps its message in this field
                    Dim myField As FieldInfo = myForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Texts.Add(If(myField Is Nothing, myForm.Text, CStr(myField.GetValue(myForm))))
                    If myField Is Nothing Then myAnswer(myForm) Else myForm.Close()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            myTimer.Dispose()
        End Sub
    End Class
End Module
