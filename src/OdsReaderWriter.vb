Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml

Namespace OdsReadWrite

    ''' <summary>
    ''' Reads and writes OpenDocument spreadsheets (.ods): a zip file whose content.xml holds the
    ''' sheets.
    ''' </summary>
    Public Class OdsReaderWriter
        ''' <summary>
        ''' Elements and attributes are matched by these URIs, not by whatever prefixes a file
        ''' declares.
        ''' </summary>
        Private Const OfficeNs As String = "urn:oasis:names:tc:opendocument:xmlns:office:1.0"
        Private Const TableNs As String = "urn:oasis:names:tc:opendocument:xmlns:table:1.0"
        Private Const TextNs As String = "urn:oasis:names:tc:opendocument:xmlns:text:1.0"

        ''' <summary>
        ''' One String table per sheet, named as the sheet, one row per sheet row from the header
        ''' row on. Empty cells are DBNull. Trailing empty rows and cells are not kept. columns is
        ''' the number of columns to read, 0 = as many as the sheet uses.
        ''' </summary>
        Public Function ReadOdsFile(ByVal myFilePath As String, ByVal columns As Integer) As DataSet
            Dim myDataSet As New DataSet
            ' Keeps whitespace-only text nodes, which InlineText appends; without it a paragraph
            ' holding only spaces would read as an empty cell.
            Dim myContent As New XmlDocument With {.PreserveWhitespace = True}

            Using myZip As ZipArchive = ZipFile.OpenRead(myFilePath)
                Dim myEntry As ZipArchiveEntry = myZip.GetEntry("content.xml")
                ' A file that is no zip at all already fails in ZipFile.OpenRead, also with
                ' InvalidDataException.
                If myEntry Is Nothing Then Throw New InvalidDataException(myFilePath & " is not an .ods file: it has no content.xml.")
                Using myStream As Stream = myEntry.Open()
                    myContent.Load(myStream)
                End Using
            End Using

            Dim myNs As New XmlNamespaceManager(myContent.NameTable)
            myNs.AddNamespace("table", TableNs)

            For Each mySheet As XmlElement In myContent.SelectNodes("//table:table", myNs)
                Dim myRows As New List(Of List(Of String))
                Dim myEmptyRows As Integer = 0

                ' The descendant axis also finds rows grouped inside elements such as
                ' table:table-header-rows, not only direct children of the sheet.
                For Each myRowNode As XmlElement In mySheet.SelectNodes(".//table:table-row", myNs)
                    Dim myCells As New List(Of String)
                    Dim myEmptyCells As Integer = 0

                    ' Covered cells, hidden under a merged cell, are read too, so the columns
                    ' after a merge keep their positions.
                    For Each myCellNode As XmlElement In myRowNode.SelectNodes("table:table-cell|table:covered-table-cell", myNs)
                        Dim myText As String = CellText(myCellNode)
                        ' One element can stand for many equal cells; a row often ends with one
                        ' empty cell repeated many times, which the deferred count below never
                        ' turns into values.
                        Dim myRepeat As Integer = Repeated(myCellNode, "number-columns-repeated")
                        'Tomma celler räknas bara om en ifylld cell kommer efter dem
                        If myText = "" Then
                            myEmptyCells += myRepeat
                        Else
                            ' Adds the waiting empty cells as Nothing, then the text repeat times:
                            ' an empty cell, an empty cell repeated 3 and then "x" give
                            ' myEmptyCells 4, so i runs 1 to 5 and adds four Nothing and one "x".
                            For i As Integer = 1 To myEmptyCells + myRepeat
                                ' With columns 13, a 20-cell row keeps cells 1 to 13; the later
                                ' cells of the row still pass through but add nothing.
                                If columns > 0 And myCells.Count >= columns Then Exit For
                                myCells.Add(If(i > myEmptyCells, myText, Nothing))
                            Next
                            myEmptyCells = 0
                        End If
                    Next

                    'Tomma rader räknas bara om en ifylld rad kommer efter dem
                    If myCells.Count = 0 Then
                        myEmptyRows += Repeated(myRowNode, "number-rows-repeated")
                    Else
                        ' Pending empty rows become empty lists only once a filled row follows, so
                        ' empty rows before or between filled ones stay as all-DBNull rows, while
                        ' trailing ones vanish however often they repeat.
                        For i As Integer = 1 To myEmptyRows
                            myRows.Add(New List(Of String))
                        Next
                        myEmptyRows = 0
                        ' A repeated row adds the same list object once per repeat; it is only
                        ' read afterwards, through ToArray.
                        For i As Integer = 1 To Repeated(myRowNode, "number-rows-repeated")
                            myRows.Add(myCells)
                        Next
                    End If
                Next

                Dim myDataTable As New DataTable(mySheet.GetAttribute("name", TableNs))
                ' An explicit count fixes the width even if every row is shorter; 0 takes the
                ' widest row, so rows of 4, 2 and 1 cells give 4 columns, and a sheet without rows
                ' gives none.
                Dim myColumnCount As Integer = columns
                If myColumnCount = 0 Then
                    For Each myCells As List(Of String) In myRows
                        myColumnCount = Math.Max(myColumnCount, myCells.Count)
                    Next
                End If
                For i As Integer = 1 To myColumnCount
                    ' The header row stays data row 0; the columns are only named Column1, Column2
                    ' and so on.
                    myDataTable.Columns.Add(New DataColumn("Column" & i.ToString, GetType(String)))
                Next
                For Each myCells As List(Of String) In myRows
                    'Nothing blir DBNull. Raderna lämnas som tillagda (ingen AcceptChanges)
                    myDataTable.Rows.Add(myCells.ToArray())
                Next
                myDataSet.Tables.Add(myDataTable)
            Next

            Return myDataSet
        End Function

        ''' <summary>
        ''' Writes the table, row 0 included, as the one sheet of "Statistics &lt;TableName&gt;.ods"
        ''' in the current folder, without the colons that file names cannot hold.
        ''' </summary>
        Public Sub WriteODSstatistics(ByVal myDataTable As DataTable)
            ' The path is relative, so the file goes to the current folder: TableName "Colours"
            ' gives "Statistics Colours.ods", and FileMode.Create overwrites an earlier file of
            ' that name.
            Dim myFilePath As String = "Statistics " & Replace(myDataTable.TableName, ":", "") & ".ods"

            ' Disposing each XmlWriter then closes its entry stream, as a ZipArchive in Create
            ' mode needs each entry closed before the next is created.
            Dim myXmlSettings As New XmlWriterSettings With {.CloseOutput = True}

            ' The archive owns the FileStream and closes it on dispose, which is also when the zip
            ' directory is written, so the file is only complete after the outer Using ends.
            Using myZip As New ZipArchive(New FileStream(myFilePath, FileMode.Create), ZipArchiveMode.Create)
                'mimetype ska ligga först och okomprimerad
                Using myWriter As New StreamWriter(myZip.CreateEntry("mimetype", CompressionLevel.NoCompression).Open(), New UTF8Encoding(False))
                    myWriter.Write("application/vnd.oasis.opendocument.spreadsheet")
                End Using

                Using myXml As XmlWriter = XmlWriter.Create(myZip.CreateEntry("META-INF/manifest.xml").Open(), myXmlSettings)
                    Const ManifestNs As String = "urn:oasis:names:tc:opendocument:xmlns:manifest:1.0"
                    myXml.WriteStartElement("manifest", "manifest", ManifestNs)
                    myXml.WriteAttributeString("version", ManifestNs, "1.2")
                    For Each myEntry As String() In {New String() {"/", "application/vnd.oasis.opendocument.spreadsheet"}, New String() {"content.xml", "text/xml"}}
                        myXml.WriteStartElement("file-entry", ManifestNs)
                        myXml.WriteAttributeString("full-path", ManifestNs, myEntry(0))
                        myXml.WriteAttributeString("media-type", ManifestNs, myEntry(1))
                        myXml.WriteEndElement()
                    Next
                    myXml.WriteEndElement()
                End Using

                Using myXml As XmlWriter = XmlWriter.Create(myZip.CreateEntry("content.xml").Open(), myXmlSettings)
                    myXml.WriteStartElement("office", "document-content", OfficeNs)
                    myXml.WriteAttributeString("xmlns", "table", Nothing, TableNs)
                    myXml.WriteAttributeString("xmlns", "text", Nothing, TextNs)
                    myXml.WriteAttributeString("version", OfficeNs, "1.2")
                    myXml.WriteStartElement("body", OfficeNs)
                    myXml.WriteStartElement("spreadsheet", OfficeNs)
                    myXml.WriteStartElement("table", TableNs)
                    myXml.WriteAttributeString("name", TableNs, myDataTable.TableName)
                    myXml.WriteStartElement("table-column", TableNs)
                    ' Math.Max keeps the repeat count at 1 or more for a table with no columns.
                    myXml.WriteAttributeString("number-columns-repeated", TableNs, Math.Max(1, myDataTable.Columns.Count).ToString)
                    myXml.WriteEndElement()

                    ' Every row is written, header row 0 included; each value goes out as its
                    ' ToString text typed as a string, so numbers and dates read back as text.
                    For Each myRow As DataRow In myDataTable.Rows
                        myXml.WriteStartElement("table-row", TableNs)
                        For Each myValue As Object In myRow.ItemArray
                            myXml.WriteStartElement("table-cell", TableNs)
                            ' DBNull and "" give a bare cell with no text:p, which ReadOdsFile
                            ' reads back as DBNull.
                            If Not IsDBNull(myValue) AndAlso myValue.ToString <> "" Then
                                myXml.WriteAttributeString("value-type", OfficeNs, "string")
                                myXml.WriteElementString("p", TextNs, myValue.ToString)
                            End If
                            myXml.WriteEndElement()
                        Next
                        myXml.WriteEndElement()
                    Next
                    myXml.WriteEndDocument()
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' The cell's text as shown: its paragraphs joined by line breaks, with text:s spaces,
        ''' tabs, line breaks and the text of spans and links.
        ''' </summary>
        Private Function CellText(ByVal myCellNode As XmlElement) As String
            ' Only direct text:p children count, so other cell content such as an
            ' office:annotation is left out.
            Dim myParagraphs As New List(Of String)
            For Each myChild As XmlNode In myCellNode.ChildNodes
                If myChild.NamespaceURI = TextNs And myChild.LocalName = "p" Then
                    Dim myText As New StringBuilder
                    InlineText(myChild, myText)
                    myParagraphs.Add(myText.ToString)
                End If
            Next
            ' A cell without paragraphs gives "", the empty cell of ReadOdsFile; two empty
            ' paragraphs give a lone line feed, which counts as text.
            Return String.Join(vbLf, myParagraphs)
        End Function

        Private Sub InlineText(ByVal myNode As XmlNode, ByVal myText As StringBuilder)
            For Each myChild As XmlNode In myNode.ChildNodes
                Select Case myChild.NodeType
                    Case XmlNodeType.Text, XmlNodeType.Whitespace, XmlNodeType.SignificantWhitespace
                        myText.Append(myChild.Value)
                    Case XmlNodeType.Element
                        ' Elements of other namespaces are skipped together with everything inside
                        ' them.
                        If myChild.NamespaceURI <> TextNs Then Continue For
                        Select Case myChild.LocalName
                            Case "s"
                                ' text:c defaults to 1 through Repeated, read in the text
                                ' namespace; text:c="3" appends three spaces.
                                myText.Append(" "c, Repeated(CType(myChild, XmlElement), "c", TextNs))
                            Case "tab"
                                myText.Append(vbTab)
                            Case "line-break"
                                myText.Append(vbLf)
                            Case Else
                                ' Other text elements, such as text:span or the link element
                                ' text:a, add the text they contain.
                                InlineText(myChild, myText)
                        End Select
                End Select
            Next
        End Sub

        ''' <summary>
        ''' A repeat count such as table:number-columns-repeated, 1 when it is not given.
        ''' </summary>
        Private Function Repeated(ByVal myNode As XmlElement, ByVal myAttribute As String, Optional ByVal myNamespace As String = TableNs) As Integer
            Dim myValue As String = myNode.GetAttribute(myAttribute, myNamespace)
            If myValue = "" Then Return 1
            ' A count of 0 makes the callers' loops add nothing; a value that is not a number
            ' makes CInt throw InvalidCastException.
            Return CInt(myValue)
        End Function
    End Class
End Namespace
