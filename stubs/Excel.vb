' Stand-in for Microsoft Excel, the host program that M_Excel drives through COM, which these
' machines can't have. It keeps workbooks in memory, takes a template's worksheets from an XML
' Spreadsheet 2003 file, and when the program lets go of a visible Application (where Excel would
' now show the user the finished workbook) prints each workbook as plain text to standard output.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Microsoft.Office.Core
    Public Enum MsoTriState
        msoFalse = 0
        msoTrue = -1
    End Enum
End Namespace

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlVAlign
        xlVAlignTop = -4160
        xlVAlignCenter = -4108
        xlVAlignBottom = -4107
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
    End Enum

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As New Workbooks()

        ''' <summary>Writes every workbook as text: per sheet its header, cells, merged ranges, pictures and page breaks.</summary>
        Friend Sub PrintWorkbooks()
            Dim sb As New StringBuilder()
            For Each book As Workbook In Workbooks.Items
                sb.AppendLine("=== Excel workbook (" & book.TemplateName & ") ===")
                For Each sheet As Worksheet In book.Worksheets.Items
                    sb.AppendLine("--- Sheet: " & sheet.Name & " ---")
                    If sheet.PageSetup.LeftHeader <> "" Then sb.AppendLine("LeftHeader: " & sheet.PageSetup.LeftHeader)
                    Dim keys As New List(Of Long)(sheet.CellValues.Keys)
                    keys.Sort()
                    For Each key As Long In keys
                        Dim value As Object = sheet.CellValues(key)
                        If value IsNot Nothing AndAlso value.ToString() <> "" Then
                            sb.AppendLine(Range.Address(CInt(key \ 100000), CInt(key Mod 100000)) & ": " & value.ToString())
                        End If
                    Next
                    For Each merged As String In sheet.MergedAreas
                        sb.AppendLine("Merged: " & merged)
                    Next
                    For Each pic As Shape In sheet.Shapes.Items
                        sb.AppendLine(String.Format("Picture: {0} at ({1}, {2}) size {3} x {4}", pic.FileName, pic.Left, pic.Top, pic.Width, pic.Height))
                    Next
                    For Each breakRow As Integer In sheet.HPageBreaks.Rows
                        sb.AppendLine("PageBreak before row " & breakRow)
                    Next
                Next
            Next
            Console.Out.Write(sb.ToString())
            Console.Out.Flush()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)

        ''' <summary>A new workbook whose worksheets come from the template; a missing template fails as in Excel.</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim book As New Workbook()
            If Template Is Nothing Then
                book.Worksheets.Items.Add(New Worksheet(book, "Sheet1", 13.5))
            Else
                Dim path As String = Template.ToString()
                If Not System.IO.File.Exists(path) Then
                    Throw New COMException("'" & path & "' が見つかりません。")
                End If
                book.TemplateName = System.IO.Path.GetFileName(path)
                Dim doc As New System.Xml.XmlDocument()
                doc.Load(path)
                Dim ns As New System.Xml.XmlNamespaceManager(doc.NameTable)
                ns.AddNamespace("ss", "urn:schemas-microsoft-com:office:spreadsheet")
                For Each ws As System.Xml.XmlElement In doc.SelectNodes("//ss:Worksheet", ns)
                    Dim table As System.Xml.XmlElement = ws.SelectSingleNode("ss:Table", ns)
                    Dim height As Double = 13.5
                    If table IsNot Nothing AndAlso table.HasAttribute("ss:DefaultRowHeight") Then
                        height = Double.Parse(table.GetAttribute("ss:DefaultRowHeight"), Globalization.CultureInfo.InvariantCulture)
                    End If
                    Dim sheet As New Worksheet(book, ws.GetAttribute("ss:Name"), height)
                    Dim r As Integer = 0
                    For Each rowElm As System.Xml.XmlElement In ws.SelectNodes("ss:Table/ss:Row", ns)
                        r = If(rowElm.HasAttribute("ss:Index"), CInt(rowElm.GetAttribute("ss:Index")), r + 1)
                        Dim c As Integer = 0
                        For Each cellElm As System.Xml.XmlElement In rowElm.SelectNodes("ss:Cell", ns)
                            c = If(cellElm.HasAttribute("ss:Index"), CInt(cellElm.GetAttribute("ss:Index")), c + 1)
                            Dim data As System.Xml.XmlNode = cellElm.SelectSingleNode("ss:Data", ns)
                            If data IsNot Nothing Then sheet.CellValues(Worksheet.Key(r, c)) = data.InnerText
                        Next
                    Next
                    book.Worksheets.Items.Add(sheet)
                Next
            End If
            Items.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend TemplateName As String = "(新規)"
        Public ReadOnly Property Worksheets As New Sheets()
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of Worksheet)

        ''' <summary>A sheet by its 1-based position or by its name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                ' A name that matches no sheet gives Nothing here, unlike Excel, which raises an
                ' error.
                If TypeOf Index Is String Then Return Items.Find(Function(s) s.Name = CStr(Index))
                Return Items(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _book As Workbook
        Friend ReadOnly Name As String
        Friend ReadOnly StandardHeight As Double
        Friend ReadOnly CellValues As New Dictionary(Of Long, Object)
        Friend ReadOnly MergedAreas As New List(Of String)

        Public ReadOnly Property Shapes As New Shapes()
        Public ReadOnly Property PageSetup As New PageSetup()
        Public ReadOnly Property HPageBreaks As New HPageBreaks()

        Friend Sub New(ByVal book As Workbook, ByVal sheetName As String, ByVal rowHeight As Double)
            _book = book
            Name = sheetName
            StandardHeight = rowHeight
        End Sub

        Friend Shared Function Key(ByVal row As Integer, ByVal col As Integer) As Long
            Return CLng(row) * 100000 + col
        End Function

        ''' <summary>All cells of the sheet; index it with (row, column).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>The rectangle spanned by two cells.</summary>
        Public Function Range(ByVal Cell1 As Range, Optional ByVal Cell2 As Range = Nothing) As Range
            If Cell2 Is Nothing Then Cell2 = Cell1
            Return New Range(Me, Math.Min(Cell1.Row1, Cell2.Row1), Math.Min(Cell1.Col1, Cell2.Col1),
                             Math.Max(Cell1.Row2, Cell2.Row2), Math.Max(Cell1.Col2, Cell2.Col2))
        End Function

        ''' <summary>
        ''' Does nothing here; Excel makes the sheet the selected one.
        ''' </summary>
        Public Sub [Select]()
        End Sub

        Public Sub Delete()
            ' Removes the sheet without asking, even when it is the last one, unlike Excel, which
            ' asks first when DisplayAlerts is True and refuses to delete a workbook's only
            ' visible sheet.
            _book.Worksheets.Items.Remove(Me)
        End Sub
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
        Private _merged As Boolean

        Friend Sub New(ByVal owner As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            Sheet = owner
            Row1 = r1 : Col1 = c1 : Row2 = r2 : Col2 = c2
        End Sub

        Friend Shared Function Address(ByVal row As Integer, ByVal col As Integer) As String
            Dim letters As String = ""
            Do While col > 0
                letters = Chr(65 + (col - 1) Mod 26) & letters
                col = (col - 1) \ 26
            Loop
            Return letters & row
        End Function

        ''' <summary>The cell at (RowIndex, ColumnIndex) counted from this range's top-left cell.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Dim r As Integer = Row1 + CInt(RowIndex) - 1
                ' Given one index, this stub takes it as a row in the first column, unlike Excel,
                ' which counts cells along each row of the range, so Cells(3) is C1 there.
                Dim c As Integer = Col1 + If(ColumnIndex Is Nothing, 1, CInt(ColumnIndex)) - 1
                Return New Range(Sheet, r, c, r, c)
            End Get
        End Property

        ''' <summary>Reads the top-left cell; writing fills every cell, or only the top-left one of a merged range.</summary>
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                Sheet.CellValues.TryGetValue(Worksheet.Key(Row1, Col1), v)
                Return v
            End Get
            Set(ByVal v As Object)
                For r As Integer = Row1 To If(_merged, Row1, Row2)
                    For c As Integer = Col1 To If(_merged, Col1, Col2)
                        Sheet.CellValues(Worksheet.Key(r, c)) = v
                    Next
                Next
            End Set
        End Property

        Public Property MergeCells As Boolean
            Get
                ' Only this Range object remembers the merge, so a new Range over the same cells
                ' reads False here, whereas Excel reports True for cells of a merged area; setting
                ' False also leaves the entry in MergedAreas, where Excel would unmerge.
                Return _merged
            End Get
            Set(ByVal merge As Boolean)
                _merged = merge
                If merge Then Sheet.MergedAreas.Add(Address(Row1, Col1) & ":" & Address(Row2, Col2))
            End Set
        End Property

        Public Property VerticalAlignment As Object

        ''' <summary>Points from the top of the sheet, every row being the sheet's standard height.</summary>
        Public ReadOnly Property Top As Double
            Get
                Return (Row1 - 1) * Sheet.StandardHeight
            End Get
        End Property

        Public ReadOnly Property Borders As New Borders()
    End Class

    Public Class Borders
        Public Property LineStyle As Object
        Public Property Weight As Object

        Default Public ReadOnly Property Item(ByVal Index As XlBordersIndex) As Border
            Get
                ' Each index returns a new Border that nothing keeps, so a line style or weight
                ' set on it is dropped, unlike Excel, which draws that edge.
                Return New Border()
            End Get
        End Property
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
    End Class

    Public Class Shapes
        Friend ReadOnly Items As New List(Of Shape)

        ''' <summary>Places a picture; its original size is the picture's own, in points.</summary>
        Public Function AddPicture(ByVal Filename As String, ByVal LinkToFile As Microsoft.Office.Core.MsoTriState,
                                   ByVal SaveWithDocument As Microsoft.Office.Core.MsoTriState,
                                   ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single) As Shape
            ' LinkToFile and SaveWithDocument are ignored, and a Width or Height of -1 is stored
            ' as given, whereas Excel takes -1 as the picture's own size.
            Dim pic As New Shape()
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(System.IO.Path.GetFullPath(Filename))
                ' A picture that records no resolution is taken at 96 dpi, as Windows takes it.
                pic.OriginalWidth = CSng(img.Width * 72 / If(img.HorizontalResolution > 0, img.HorizontalResolution, 96))
                pic.OriginalHeight = CSng(img.Height * 72 / If(img.VerticalResolution > 0, img.VerticalResolution, 96))
            End Using
            pic.FileName = Filename
            pic.Left = Left : pic.Top = Top : pic.Width = Width : pic.Height = Height
            Items.Add(pic)
            Return pic
        End Function
    End Class

    Public Class Shape
        Friend FileName As String
        Friend OriginalWidth, OriginalHeight As Single
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single

        Public Sub ScaleHeight(ByVal Factor As Single, ByVal RelativeToOriginalSize As Microsoft.Office.Core.MsoTriState)
            Height = Factor * If(RelativeToOriginalSize = Microsoft.Office.Core.MsoTriState.msoTrue, OriginalHeight, Height)
        End Sub

        Public Sub ScaleWidth(ByVal Factor As Single, ByVal RelativeToOriginalSize As Microsoft.Office.Core.MsoTriState)
            Width = Factor * If(RelativeToOriginalSize = Microsoft.Office.Core.MsoTriState.msoTrue, OriginalWidth, Width)
        End Sub
    End Class

    Public Class PageSetup
        Public Property LeftHeader As String = ""
    End Class

    Public Class HPageBreaks
        Friend ReadOnly Rows As New List(Of Integer)

        Public Sub Add(ByVal Before As Range)
            Rows.Add(Before.Row1)
        End Sub
    End Class
End Namespace

''' <summary>
''' Found before Marshal.ReleaseComObject, which refuses these objects as they are not COM objects.
''' Letting go of a visible Application prints its workbooks.
''' </summary>
Public Module ExcelStandIn
    Public Function ReleaseComObject(ByVal o As Object) As Integer
        Dim app As Microsoft.Office.Interop.Excel.Application = TryCast(o, Microsoft.Office.Interop.Excel.Application)
        If app IsNot Nothing AndAlso app.Visible Then app.PrintWorkbooks()
        ' Always returns 0, whereas Marshal.ReleaseComObject returns the object's remaining
        ' reference count.
        Return 0
    End Function
End Module
