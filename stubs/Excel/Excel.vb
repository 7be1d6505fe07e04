' Stand-in for Microsoft Excel's COM interop, which this machine cannot have. It holds only the
' members that Spectra's SendToExcelThis and releaseObject call, and hands the real work to
' ClosedXML: SaveAs writes a real .xlsx file.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Core
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
    End Enum
End Namespace

Namespace Microsoft.Office.Interop.Excel
    Public Enum Constants
        xlCenter = -4108
        xlRight = -4152
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    Public Class Application
        Public ReadOnly Workbooks As New Workbooks
        ''' <summary>
        ''' Quit does nothing in this stub, whereas Excel's Quit closes the application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        ''' <summary>A new workbook holds three sheets, as a new Excel workbook does.</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim book As New XLWorkbook
            For i As Integer = 1 To 3
                book.AddWorksheet("Sheet" & i)
            Next
            Return New Workbook(book)
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly Book As XLWorkbook
        Public ReadOnly Sheets As Sheets

        Friend Sub New(ByVal book As XLWorkbook)
            Me.Book = book
            Sheets = New Sheets(book)
        End Sub

        Public Sub SaveAs(ByVal Filename As Object, ParamArray Options() As Object)
            ' The options are ignored here, whereas Excel's SaveAs applies them, such as file
            ' format and access mode.
            Book.SaveAs(CStr(Filename))
        End Sub

        Public Sub Close(ParamArray Options() As Object)
            ' Options are ignored and the workbook is only disposed, so nothing is saved; Excel's
            ' Close saves first when SaveChanges is True.
            Book.Dispose()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Book As XLWorkbook

        Friend Sub New(ByVal book As XLWorkbook)
            Me.Book = book
        End Sub

        ''' <summary>Sheets are counted from 1.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Return New Worksheet(Book.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly Sheet As IXLWorksheet

        Friend Sub New(ByVal sheet As IXLWorksheet)
            Me.Sheet = sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(ByVal value As String)
                Sheet.Name = value
            End Set
        End Property

        ''' <summary>Cells(row, column), Rows(row) and Columns(column) pick one cell, row or column.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, "Cells")
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, "Rows")
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, "Columns")
            End Get
        End Property

        Public ReadOnly Property Range(ByVal Cell1 As Object) As Range
            Get
                Return New Range(Sheet.Range(CStr(Cell1)))
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Sheet)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly Sheet As IXLWorksheet
        Private ReadOnly Kind As String
        Private ReadOnly Target As IXLRangeBase

        Friend Sub New(ByVal sheet As IXLWorksheet, ByVal kind As String)
            Me.Sheet = sheet
            Me.Kind = kind
        End Sub

        Friend Sub New(ByVal target As IXLRangeBase)
            Me.Target = target
        End Sub

        ''' <summary>
        ''' On Cells the two indexes are row and column, and a value set here goes into that cell. On
        ''' Rows and Columns the first index picks the row or column.
        ''' </summary>
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Select Case Kind
                    Case "Rows"
                        Return New Range(Sheet.Row(CInt(RowIndex)))
                    Case "Columns"
                        Return New Range(Sheet.Column(CInt(RowIndex)))
                    Case Else
                        Return New Range(Sheet.Cell(CInt(RowIndex), CInt(ColumnIndex)).AsRange())
                End Select
            End Get
            Set(ByVal value As Object)
                Sheet.Cell(CInt(RowIndex), CInt(ColumnIndex)).Value = value
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Target.Style.Font)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Target.Style.Border)
            End Get
        End Property

        Public WriteOnly Property HorizontalAlignment As Object
            Set(ByVal value As Object)
                ' Any value other than xlRight becomes centred here, whereas Excel applies
                ' whichever constant is given, such as xlLeft.
                Target.Style.Alignment.Horizontal = If(CInt(value) = Constants.xlRight, XLAlignmentHorizontalValues.Right, XLAlignmentHorizontalValues.Center)
            End Set
        End Property

        Public WriteOnly Property VerticalAlignment As Object
            Set(ByVal value As Object)
                ' The value is ignored and cells are always centred vertically, whereas Excel
                ' applies the given constant.
                Target.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
            End Set
        End Property

        Public WriteOnly Property WrapText As Object
            Set(ByVal value As Object)
                Target.Style.Alignment.WrapText = CBool(value)
            End Set
        End Property

        Public WriteOnly Property NumberFormat As Object
            Set(ByVal value As Object)
                Target.Style.NumberFormat.Format = CStr(value)
            End Set
        End Property

        Public WriteOnly Property RowHeight As Object
            Set(ByVal value As Object)
                CType(Target, IXLRow).Height = CDbl(value)
            End Set
        End Property

        Public WriteOnly Property ColumnWidth As Object
            Set(ByVal value As Object)
                CType(Target, IXLColumn).Width = CDbl(value)
            End Set
        End Property

        Public Sub Merge(Optional ByVal Across As Object = Nothing)
            ' Across is ignored, so the whole range becomes one cell, whereas Excel with Across
            ' True merges each row separately.
            CType(Target, IXLRange).Merge()
        End Sub
    End Class

    Public Class Font
        Private ReadOnly Style As IXLFont

        Friend Sub New(ByVal style As IXLFont)
            Me.Style = style
        End Sub

        Public WriteOnly Property Bold As Object
            Set(ByVal value As Object)
                Style.Bold = CBool(value)
            End Set
        End Property

        Public WriteOnly Property Size As Object
            Set(ByVal value As Object)
                Style.FontSize = CDbl(value)
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly Style As IXLBorder

        Friend Sub New(ByVal style As IXLBorder)
            Me.Style = style
        End Sub

        ''' <summary>A continuous line gives every cell of the range a thin border.</summary>
        Public WriteOnly Property LineStyle As Object
            Set(ByVal value As Object)
                ' Any value gives thin borders, whereas Excel applies the given line style.
                Style.OutsideBorder = XLBorderStyleValues.Thin
                Style.InsideBorder = XLBorderStyleValues.Thin
            End Set
        End Property
    End Class

    Public Class Shapes
        Private ReadOnly Sheet As IXLWorksheet

        Friend Sub New(ByVal sheet As IXLWorksheet)
            Me.Sheet = sheet
        End Sub

        ''' <summary>Position and size come in points and are placed in pixels at 96 dpi.</summary>
        Public Sub AddPicture(ByVal Filename As String, ByVal LinkToFile As Core.MsoTriState, ByVal SaveWithDocument As Core.MsoTriState, _
                              ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)
            ' LinkToFile and SaveWithDocument are ignored and the picture is always embedded,
            ' whereas Excel can link to the file instead.
            Sheet.AddPicture(Filename).MoveTo(CInt(Left * 4 / 3), CInt(Top * 4 / 3)).WithSize(CInt(Width * 4 / 3), CInt(Height * 4 / 3))
        End Sub
    End Class
End Namespace
