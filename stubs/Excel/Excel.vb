' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel), on ClosedXML:
' only the classes and members TalriZo calls.
Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        ''' <summary>
        ''' Visible and DisplayAlerts are only stored: no window appears and no alert is raised,
        ''' whatever they hold.
        ''' </summary>
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As New Workbooks

        ' Ends the session: workbooks still open are dropped unsaved.
        Public Sub Quit()
            For Each Book As Workbook In Workbooks.Books.ToArray()
                Book.Close()
            Next
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Books As New List(Of Workbook)

        ' A new workbook from a copy of the template; the template itself is not written.
        Public Function Add(ByVal Template As String) As Workbook
            Return Track(New Workbook(Me, New XLWorkbook(New MemoryStream(File.ReadAllBytes(Template)))))
        End Function

        Public Function Open(ByVal Filename As String) As Workbook
            Return Track(New Workbook(Me, New XLWorkbook(Filename)))
        End Function

        Private Function Track(ByVal Book As Workbook) As Workbook
            Books.Add(Book)
            Return Book
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly Owner As Workbooks
        Friend ReadOnly Book As XLWorkbook

        Friend Sub New(ByVal Owner As Workbooks, ByVal Book As XLWorkbook)
            Me.Owner = Owner
            Me.Book = Book
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Book)
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Book)
            End Get
        End Property

        Public Sub Save()
            Book.Save()
        End Sub

        Public Sub SaveAs(ByVal Filename As String)
            Book.SaveAs(Filename)
        End Sub

        Public Sub Close()
            Owner.Books.Remove(Me)
            Book.Dispose()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Book As XLWorkbook

        Friend Sub New(ByVal Book As XLWorkbook)
            Me.Book = Book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Book.Worksheets.Count
            End Get
        End Property

        ' Index is a position from 1 or a sheet name.
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return New Worksheet(Book.Worksheet(CStr(Index)))
                Return New Worksheet(Book.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly Sheet As IXLWorksheet

        Friend Sub New(ByVal Sheet As IXLWorksheet)
            Me.Sheet = Sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(ByVal value As String)
                Sheet.Name = value
            End Set
        End Property

        Public Sub Activate()
            Sheet.SetTabActive()
        End Sub

        Public ReadOnly Property Range(ByVal Cell1 As String, ByVal Cell2 As String) As Range
            Get
                Return New Range(Sheet.Range(Cell1, Cell2))
            End Get
        End Property

        ' Writes the clipboard's tab-separated text from the destination's first cell, row by row;
        ' text that parses as a number goes in as a number.
        Public Sub Paste(ByVal Destination As Range)
            Dim First As IXLCell = Destination.Cells.FirstCell()
            Dim Lines() As String = System.Windows.Forms.Clipboard.GetText().Replace(vbCrLf, vbLf).TrimEnd(vbLf(0)).Split(vbLf(0))
            For r As Integer = 0 To Lines.Length - 1
                Dim Fields() As String = Lines(r).Split(vbTab(0))
                For c As Integer = 0 To Fields.Length - 1
                    Dim Number As Double
                    Dim Cell As IXLCell = Sheet.Cell(First.Address.RowNumber + r, First.Address.ColumnNumber + c)
                    If Double.TryParse(Fields(c), Number) Then
                        Cell.SetValue(Number)
                    ElseIf Fields(c) <> "" Then
                        Cell.SetValue(Fields(c))
                    End If
                Next
            Next
        End Sub

        Public Sub Delete()
            ' Removes the sheet at once, where Excel asks for confirmation first while
            ' DisplayAlerts is True.
            Sheet.Delete()
        End Sub
    End Class

    Public Class Range
        Friend ReadOnly Cells As IXLRange

        Friend Sub New(ByVal Cells As IXLRange)
            Me.Cells = Cells
        End Sub
    End Class

End Namespace
