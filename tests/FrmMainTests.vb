Imports System.IO

Public Class FrmMainTests

    <Fact>
    Public Sub Start_ShowsTheSavedNameAndPathIdle_AndLoadsTheFileWhileItExists()
        Dim myPath As String = Path.Combine(NewWorkFolder(), "words.ods")
        WriteOds(myPath, Sheet("Animals", {"*Question", "*Answer"}, {"Dog", "Hund"}, {"Cat", "Katt"}) & Sheet("Colours", {"*Question", "*Answer"}, {"Red", "Röd"}, {"Blue", "Blå"}))
        Global.Cysalin.My.Settings.YourName = "Anna"
        Global.Cysalin.My.Settings.FilePath = myPath

        Using myForm As frmMain = ShowMain()
            Assert.Equal("Anna", myForm.tbxYourName.Text)
            Assert.Equal(myPath, myForm.tbxDataSource.Text)
            Assert.True(myForm.btnChooseFile.Enabled)
            Assert.True(myForm.btnStartNewTest.Enabled)
            Assert.False(myForm.btnCancelTest.Visible)
            Assert.Equal("", myForm.lblTestProgress.Text)
            Assert.Equal(2, myForm.ddlTests.Items.Count)
        End Using

        File.Delete(myPath)
        Using myForm As frmMain = ShowMain()
            Assert.Equal(myPath, myForm.tbxDataSource.Text)
            Assert.Equal(0, myForm.ddlTests.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_SavesTheNameAndPath()
        NewWorkFolder()
        Global.Cysalin.My.Settings.FilePath = ""
        Using myForm As frmMain = ShowMain()
            myForm.tbxYourName.Text = "Bo"
            myForm.tbxDataSource.Text = "/data/words.ods"

            myForm.AvslutaToolStripMenuItem.PerformClick()

            Assert.False(myForm.Visible)
        End Using
        Global.Cysalin.My.Settings.YourName = ""
        Global.Cysalin.My.Settings.Reload()
        Assert.Equal("Bo", Global.Cysalin.My.Settings.YourName)
        Assert.Equal("/data/words.ods", Global.Cysalin.My.Settings.FilePath)
    End Sub

    <Fact>
    Public Sub About_OpensAsADialogWithTheTitleAndVersion()
        NewWorkFolder()
        Global.Cysalin.My.Settings.FilePath = ""
        Dim myAbout As frmAbout = Nothing
        Using myForm As frmMain = ShowMain(),
              myWatcher As New ModalWatcher(Sub(myDialog)
                                                myAbout = CType(myDialog, frmAbout)
                                                myAbout.btnOK.PerformClick()
                                            End Sub)
            myForm.OmIssusSpråkToolStripMenuItem.PerformClick()
        End Using

        'Under the test runner My.Application.Info describes the runner, so only the form of the text is checked
        Assert.StartsWith("Version ", myAbout.lblVersion.Text)
        Assert.True(myAbout.IsDisposed)
    End Sub
End Class
