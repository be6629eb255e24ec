Imports System.IO
Imports System.IO.Compression
Imports Cysalin.OdsReadWrite

Public Class OdsReaderWriterTests

    ''' <summary>
    ''' Column width comes from the widest row with content: "a", two empty cells and "b" twice give
    ''' 5, and the 1000 empty cells after them are dropped. Rows count 2 + 3 + 1 = 6, and the
    ''' 1048000 empty rows at the end are dropped.
    ''' </summary>
    <Fact>
    Public Sub ReadOdsFile_CountsRepeatsButNotTrailingEmptyRowsAndCells()
        Dim myPath As String = Path.Combine(NewWorkFolder(), "repeats.ods")
        WriteOds(myPath,
            "<table:table table:name=""Words""><table:table-column table:number-columns-repeated=""1024""/>" &
            "<table:table-row table:number-rows-repeated=""2""><table:table-cell><text:p>a</text:p></table:table-cell>" &
            "<table:table-cell table:number-columns-repeated=""2""/><table:table-cell table:number-columns-repeated=""2""><text:p>b</text:p></table:table-cell>" &
            "<table:table-cell table:number-columns-repeated=""1000""/></table:table-row>" &
            "<table:table-row table:number-rows-repeated=""3""><table:table-cell table:number-columns-repeated=""1024""/></table:table-row>" &
            "<table:table-row><table:table-cell><text:p>c</text:p></table:table-cell></table:table-row>" &
            "<table:table-row table:number-rows-repeated=""1048000""><table:table-cell table:number-columns-repeated=""1024""/></table:table-row>" &
            "</table:table>" & Sheet("Second", {"x"}))

        ' A column count of 0 lets the content set the width, unlike the fixed count of 3 used
        ' later.
        Dim myDataSet As DataSet = New OdsReaderWriter().ReadOdsFile(myPath, 0)

        ' Every sheet becomes a table named after it, in sheet order.
        Assert.Equal({"Words", "Second"}, myDataSet.Tables.Cast(Of DataTable).Select(Function(t) t.TableName))
        Dim myTable As DataTable = myDataSet.Tables(0)
        Assert.Equal(5, myTable.Columns.Count)
        Assert.Equal(6, myTable.Rows.Count)
        For Each myRowIndex As Integer In {0, 1}
            Assert.Equal(New Object() {"a", DBNull.Value, DBNull.Value, "b", "b"}, myTable.Rows(myRowIndex).ItemArray)
        Next
        ' Row 3 lies in the empty block before "c", so empty rows are kept when content follows
        ' them.
        Assert.True(myTable.Rows(3).ItemArray.All(Function(v) IsDBNull(v)))
        Assert.Equal("c", myTable.Rows(5)(0))
        Assert.True(IsDBNull(myTable.Rows(5)(1)))
        'UpdateStatistics relies on Delete() removing a row at once, which only an added row does
        Assert.Equal(DataRowState.Added, myTable.Rows(0).RowState)
    End Sub

    ''' <summary>
    ''' A space element with a count of 2 gives two spaces and one without a count gives one. Span
    ''' text runs on inline, paragraphs join with a line feed, and a tab element becomes a tab.
    ''' </summary>
    <Fact>
    Public Sub ReadOdsFile_GivesEachCellItsTextAsShown()
        Dim myPath As String = Path.Combine(NewWorkFolder(), "text.ods")
        WriteOds(myPath, "<table:table table:name=""T""><table:table-row><table:table-cell>" &
            "<text:p>Hej<text:s text:c=""2""/>då <text:span>du</text:span><text:s/>där</text:p><text:p>rad<text:tab/>2</text:p>" &
            "</table:table-cell></table:table-row></table:table>")

        Assert.Equal("Hej  då du där" & vbLf & "rad" & vbTab & "2", New OdsReaderWriter().ReadOdsFile(myPath, 0).Tables(0).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ReadOdsFile_ReadsTheGivenNumberOfColumns()
        Dim myPath As String = Path.Combine(NewWorkFolder(), "columns.ods")
        WriteOds(myPath, Sheet("Wide", {"1", "2", "3", "4"}) & Sheet("Narrow", {"1", "2"}))

        ' With 3 columns, the four-cell sheet is cut to three and the two-cell sheet is padded
        ' with DBNull.
        Dim myDataSet As DataSet = New OdsReaderWriter().ReadOdsFile(myPath, 3)

        Assert.Equal(New Object() {"1", "2", "3"}, myDataSet.Tables("Wide").Rows(0).ItemArray)
        Assert.Equal(New Object() {"1", "2", DBNull.Value}, myDataSet.Tables("Narrow").Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub WriteODSstatistics_WritesAnOdsThatReadsBackTheSame()
        ' The returned folder is unused, and the output is later opened by a relative name, so the
        ' test relies on the current directory.
        NewWorkFolder()
        Dim myTable As New DataTable("Glosor: vecka 1")
        For i As Integer = 1 To 3
            myTable.Columns.Add("C" & i.ToString, GetType(String))
        Next
        myTable.Rows.Add("ID:", "User:", "WA 1:")
        ' Both empty strings and DBNull are expected back as DBNull.
        myTable.Rows.Add("", DBNull.Value, "")
        myTable.Rows.Add("1", "Anna & Bo", Nothing)

        Call New OdsReaderWriter().WriteODSstatistics(myTable)

        ' "Glosor: vecka 1" gives "Statistics Glosor vecka 1.ods", with the colon dropped from the
        ' file name.
        Using myZip As ZipArchive = ZipFile.OpenRead("Statistics Glosor vecka 1.ods")
            ' ODF requires the mimetype entry to come first in the zip.
            Assert.Equal("mimetype", myZip.Entries(0).FullName)
            Assert.NotNull(myZip.GetEntry("META-INF/manifest.xml"))
        End Using
        Dim myRead As DataTable = New OdsReaderWriter().ReadOdsFile("Statistics Glosor vecka 1.ods", 3).Tables(0)
        ' The sheet name keeps the colon that the file name drops.
        Assert.Equal("Glosor: vecka 1", myRead.TableName)
        Assert.Equal(New Object() {"ID:", "User:", "WA 1:"}, myRead.Rows(0).ItemArray)
        Assert.Equal(New Object() {DBNull.Value, DBNull.Value, DBNull.Value}, myRead.Rows(1).ItemArray)
        ' The ampersand must survive XML escaping, and Nothing reads back as DBNull.
        Assert.Equal(New Object() {"1", "Anna & Bo", DBNull.Value}, myRead.Rows(2).ItemArray)
    End Sub
End Class
