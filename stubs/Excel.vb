' Stand-in for Excel, the spreadsheet host program, which can't be had here. It is not rebuilt:
' the workbook that CreateObject("Excel.Sheet") makes keeps what the program gives it (one
' sheet of cells, their colours, the column widths and the page setup), and SaveAs writes the
' sheet out as SpreadsheetML 2003 XML, which LibreOffice and Excel open.
Imports System.Runtime.InteropServices
Imports System.Xml

Namespace Excel

    Public Enum XlPaperSize
        xlPaperA4 = 9
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum

    Public Class [Global]
    End Class

    Public Class GlobalClass
        Inherits [Global]
    End Class

    ''' <summary>The workbook of CreateObject("Excel.Sheet"): one sheet.</summary>
    <ProgId("Excel.Sheet")>
    Public Class Sheet
        Public ReadOnly Application As New Application()
        Public ReadOnly Worksheets As New Worksheets(Application)

        Public Sub SaveAs(fileName As String)
            Dim sheet As Application = Application
            Dim settings As New XmlWriterSettings With {.Indent = True}
            Const ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
            ' The file is SpreadsheetML whatever its name, unlike Excel, which saves in its
            ' default format when none is given.
            Using w As XmlWriter = XmlWriter.Create(fileName.Replace("\", "/"), settings)
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("Workbook", ss)
                w.WriteAttributeString("xmlns", "ss", Nothing, ss)
                w.WriteStartElement("Styles", ss)
                For Each color As Integer In sheet.Colors.Values.Distinct()
                    w.WriteStartElement("Style", ss)
                    w.WriteAttributeString("ID", ss, "c" & color)
                    w.WriteStartElement("Interior", ss)
                    w.WriteAttributeString("Color", ss, String.Format("#{0:X2}{1:X2}{2:X2}", color And &HFF, (color >> 8) And &HFF, (color >> 16) And &HFF))
                    w.WriteAttributeString("Pattern", ss, "Solid")
                    w.WriteEndElement()
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteStartElement("Worksheet", ss)
                w.WriteAttributeString("Name", ss, "Sheet1")
                w.WriteStartElement("Table", ss)
                For Each col As KeyValuePair(Of Integer, Double) In sheet.Widths.OrderBy(Function(k) k.Key)
                    w.WriteStartElement("Column", ss)
                    w.WriteAttributeString("Index", ss, col.Key.ToString())
                    w.WriteAttributeString("Width", ss, (col.Value * 7).ToString(Globalization.CultureInfo.InvariantCulture))
                    w.WriteEndElement()
                Next
                Dim cells = sheet.Values.Keys.Union(sheet.Colors.Keys)
                For Each row In cells.GroupBy(Function(c) c.Item1).OrderBy(Function(g) g.Key)
                    w.WriteStartElement("Row", ss)
                    w.WriteAttributeString("Index", ss, row.Key.ToString())
                    For Each cell In row.OrderBy(Function(c) c.Item2)
                        w.WriteStartElement("Cell", ss)
                        w.WriteAttributeString("Index", ss, cell.Item2.ToString())
                        If sheet.Colors.ContainsKey(cell) Then w.WriteAttributeString("StyleID", ss, "c" & sheet.Colors(cell))
                        If sheet.Values.ContainsKey(cell) Then
                            w.WriteStartElement("Data", ss)
                            ' Every value is written as a string, so numbers lose their type,
                            ' unlike Excel.
                            w.WriteAttributeString("Type", ss, "String")
                            w.WriteString(CStr(sheet.Values(cell)))
                            w.WriteEndElement()
                        End If
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
        End Sub
    End Class

    ''' <summary>The host program, and through it the cells of the one sheet.</summary>
    Public Class Application
        Public Visible As Boolean
        Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Friend ReadOnly Colors As New Dictionary(Of Tuple(Of Integer, Integer), Integer)
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)

        Public Function Cells(row As Integer, column As Integer) As Range
            Return New Range(Me, row, column, row, column)
        End Function

        Public Function Range(cell1 As Range, cell2 As Range) As Range
            Return New Range(Me, cell1.Row1, cell1.Column1, cell2.Row1, cell2.Column1)
        End Function

        Public Sub Quit()
        End Sub
    End Class

    Public Class Worksheets
        Public ReadOnly Application As Application
        Private ReadOnly first As New Worksheet()

        Friend Sub New(application As Application)
            Me.Application = application
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                ' The index is ignored, unlike Excel, which raises an error for a sheet it does
                ' not have.
                Return first
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public ReadOnly PageSetup As New PageSetup()
    End Class

    ''' <summary>
    ''' These are kept, but SaveAs writes none of them out, unlike Excel.
    ''' </summary>
    Public Class PageSetup
        Public PaperSize As Integer
        Public LeftHeader As String
        Public RightHeader As String
        Public Zoom As Object
        Public Orientation As Integer
    End Class

    ''' <summary>A rectangle of cells, from (Row1, Column1) to (Row2, Column2).</summary>
    Public Class Range
        Private ReadOnly sheet As Application
        Friend ReadOnly Row1, Column1, Row2, Column2 As Integer

        Friend Sub New(sheet As Application, row1 As Integer, column1 As Integer, row2 As Integer, column2 As Integer)
            Me.sheet = sheet
            Me.Row1 = row1
            Me.Column1 = column1
            Me.Row2 = row2
            Me.Column2 = column2
        End Sub

        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                sheet.Values.TryGetValue(Tuple.Create(Row1, Column1), v)
                Return v
            End Get
            Set(v As Object)
                ' Only the top-left cell is read or set, unlike Excel, which sets every cell of a
                ' larger range.
                sheet.Values(Tuple.Create(Row1, Column1)) = v
            End Set
        End Property

        Public WriteOnly Property ColumnWidth As Double
            Set(v As Double)
                ' Only the first column gets the width, unlike Excel, which sets each column of
                ' the range.
                sheet.Widths(Column1) = v
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Friend Sub Paint(color As Integer)
            For r As Integer = Row1 To Row2
                For c As Integer = Column1 To Column2
                    sheet.Colors(Tuple.Create(r, c)) = color
                Next
            Next
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly range As Range

        Friend Sub New(range As Range)
            Me.range = range
        End Sub

        ''' <summary>An RGB value: red in the low byte.</summary>
        Public WriteOnly Property Color As Integer
            Set(v As Integer)
                range.Paint(v)
            End Set
        End Property
    End Class

End Namespace
