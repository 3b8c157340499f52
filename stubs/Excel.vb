' Stand-in for the spreadsheet program that the data-sheet and XY exports start with
' CreateObject("Excel.Application"). It is no spreadsheet: it holds the cells it is given and writes
' each sheet to a CSV file (OutputFolder\BookN-SheetM.csv) whenever a value is set, so that an
' export can be read back. Formatting calls are taken and kept, and change nothing in the file.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Excel

    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class Application
        ''' <summary>Folder the sheets are written to; the temp folder's ExcelStandIn by default.</summary>
        Public Shared Property OutputFolder As String = Path.Combine(Path.GetTempPath(), "ExcelStandIn")
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public Property Selection As Range

        Public ReadOnly Property Sheets As Sheets
            Get
                If Workbooks.Items.Count = 0 Then Throw New COMException("No workbook is open.")
                Return Workbooks.Items(Workbooks.Items.Count - 1).Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Dim s = Sheets
                If s.Items.Count = 0 Then Throw New COMException("The workbook has no sheet.")
                Return s.Items(s.Items.Count - 1)
            End Get
        End Property

        Public Function Range(ByVal address As String) As Range
            Return New Range(Me, ActiveSheet, address)
        End Function

        Public Function Columns(ByVal address As String) As Range
            Return New Range(Me, ActiveSheet, address)
        End Function
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)
        Private ReadOnly m_App As Application
        Friend Sub New(app As Application)
            m_App = app
        End Sub
        ''' <summary>A new workbook holds one sheet, as Excel's does; Sheets.Add adds more.</summary>
        Public Function Add() As Workbook
            Dim book As New Workbook(Items.Count + 1)
            book.Sheets.Add()
            Items.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Sheets As Sheets
        Friend ReadOnly Number As Integer
        Friend Sub New(number As Integer)
            Me.Number = number
            Sheets = New Sheets(Me)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of Worksheet)
        Private ReadOnly m_Book As Workbook
        Friend Sub New(book As Workbook)
            m_Book = book
        End Sub
        Public Function Add() As Worksheet
            Dim sheet As New Worksheet(m_Book, Items.Count + 1)
            Items.Add(sheet)
            Return sheet
        End Function
    End Class

    Public Class Worksheet
        ''' <summary>Cells by (row, column), both from 1.</summary>
        Public ReadOnly Cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Private ReadOnly m_Book As Workbook
        Private ReadOnly m_Number As Integer
        Friend Sub New(book As Workbook, number As Integer)
            m_Book = book
            m_Number = number
        End Sub

        Public ReadOnly Property FileName As String
            Get
                Return Path.Combine(Application.OutputFolder, "Book" & m_Book.Number & "-Sheet" & m_Number & ".csv")
            End Get
        End Property

        ''' <summary>Writes every row up to the last used one; empty cells stay empty.</summary>
        Friend Sub Save()
            Dim rows = 0, cols = 0
            For Each k In Cells.Keys
                rows = Math.Max(rows, k.Item1)
                cols = Math.Max(cols, k.Item2)
            Next
            Dim sb As New StringBuilder
            For r = 1 To rows
                Dim line(cols - 1) As String
                For c = 1 To cols
                    Dim v As Object = Nothing
                    If Cells.TryGetValue(Tuple.Create(r, c), v) AndAlso v IsNot Nothing Then
                        Dim s = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                        If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then s = """" & s.Replace("""", """""") & """"
                        line(c - 1) = s
                    End If
                Next
                sb.AppendLine(String.Join(",", line))
            Next
            Directory.CreateDirectory(Application.OutputFolder)
            File.WriteAllText(FileName, sb.ToString())
        End Sub
    End Class

    ''' <summary>A block of cells such as "A1", "a2:d53" or a column span "A:B".</summary>
    Public Class Range
        Private ReadOnly m_App As Application
        Private ReadOnly m_Sheet As Worksheet
        Private ReadOnly m_Row1, m_Col1, m_Row2, m_Col2 As Integer
        Private ReadOnly m_Borders As New Dictionary(Of Integer, Border)
        Public Property ColumnWidth As Object
        Public Property NumberFormat As Object
        Public Property HorizontalAlignment As Object
        Public ReadOnly Property Font As New Font

        Friend Sub New(app As Application, sheet As Worksheet, address As String)
            m_App = app
            m_Sheet = sheet
            Dim parts = address.ToUpperInvariant().Split(":"c)
            ParseCell(parts(0), m_Row1, m_Col1)
            ParseCell(parts(parts.Length - 1), m_Row2, m_Col2)
        End Sub

        Private Shared Sub ParseCell(cell As String, ByRef row As Integer, ByRef col As Integer)
            col = 0 : row = 0
            For Each ch In cell
                If Char.IsLetter(ch) Then
                    col = col * 26 + (AscW(ch) - AscW("A"c) + 1)
                ElseIf Char.IsDigit(ch) Then
                    row = row * 10 + (AscW(ch) - AscW("0"c))
                Else
                    Throw New COMException("Bad cell address: " & cell)
                End If
            Next
        End Sub

        Public Sub [Select]()
            m_App.Selection = Me
        End Sub

        Public Function Borders(index As Integer) As Border
            If Not m_Borders.ContainsKey(index) Then m_Borders(index) = New Border
            Return m_Borders(index)
        End Function

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub AutoFit()
        End Sub

        ''' <summary>
        ''' A 2-D array fills the block from its top-left cell, as far as both reach; any other value
        ''' goes into every cell of the block. The sheet is written out at once.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                m_Sheet.Cells.TryGetValue(Tuple.Create(m_Row1, m_Col1), v)
                Return v
            End Get
            Set(value As Object)
                Dim arr = TryCast(value, Array)
                For r = m_Row1 To m_Row2
                    For c = m_Col1 To m_Col2
                        If arr Is Nothing Then
                            m_Sheet.Cells(Tuple.Create(r, c)) = value
                        ElseIf arr.Rank = 2 AndAlso r - m_Row1 <= arr.GetUpperBound(0) AndAlso c - m_Col1 <= arr.GetUpperBound(1) Then
                            m_Sheet.Cells(Tuple.Create(r, c)) = arr.GetValue(r - m_Row1, c - m_Col1)
                        End If
                    Next
                Next
                m_Sheet.Save()
            End Set
        End Property
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
        Public Property ColorIndex As Object
    End Class

    Public Class Font
        Public Property FontStyle As Object
    End Class
End Namespace
