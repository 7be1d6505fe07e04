Imports Geomatics
Imports KoordinatEditoru.CAD.Drawing

Module mdlGeodesy

#Region " Variables "

    ''CAD path
    Public MyCADPath As Drawing2D.GraphicsPath
    ''Geodesy
    Public MyGeodesy As New Geodesy
    ''Environment
    Public MyDataEnvironment As New DataEnvironment
    ''3D Data
    Public MyCAD As New CAD
    ''3D Data
    Public MyUser As New CAD.User
    ''3D Data
    Public MyScreen As New CAD.Screen
    ''3D Data
    Public MyDevice As New CAD.Device
    ''3D Data
    Public MyWorld As New CAD.World
    ''3D Point path
    Public MyPointPath As New Drawing2D.GraphicsPath
    ''3D Line path
    Public MyLinePath As New Drawing2D.GraphicsPath
    ''3D String text path
    Public MyStringPath As New Drawing2D.GraphicsPath
    ''3D Ellipse path
    Public MyEllipsePath As New Drawing2D.GraphicsPath
    ''3D Triangle path
    Public MyTrianglePath As New Drawing2D.GraphicsPath
    ''Map sheet path
    Public MyMapSheetPath As New Drawing2D.GraphicsPath
    ''Selected Object Path
    Public MySelectedObjectPath As New Drawing2D.GraphicsPath
    ''Layering
    Public MyLayerPath(255) As Drawing2D.GraphicsPath

    ''Point table name
    Public Const strPointTableName As String = "Point"
    ''Triangle table name
    Public Const strTriangleTableName As String = "Triangle"
    ''Text table name
    Public Const strTextTableName As String = "Text"
    ''Ellipse table name
    Public Const strEllipseTableName As String = "Ellipse"
    ''Line table name
    Public Const strLineTableName As String = "Line"


#End Region

    ''' <summary>
    ''' Create World Extents
    ''' </summary>
    ''' <param name="ds">Import Project DataSet</param>
    ''' <returns>World structure</returns>
    Public Function WorldExtrem(ByVal ds As DataSet) As CAD.World
        ''Creating Points Extents
        Dim Myi As Byte
        Dim WorldExtrm As New CAD.World
        Dim MyRows() As DataRow
        Dim MyRow As DataRow
        Dim MinPointX As Double
        Dim MinPointY As Double
        Dim MaxPointX As Double
        Dim MaxPointY As Double
        Dim Seeded As Boolean = False
        ' Only tables 0 through Count - 3 are scanned, so the last two tables in the DataSet never
        ' affect the extents.
        For Myi = 0 To ds.Tables.Count - 3
            MyRows = ds.Tables(Myi).Select()
            If MyRows.Length > 0 Then
                ' Column 1 holds X and column 2 holds Y. Both minimum and maximum are seeded once,
                ' from the first row of the first table with rows, so no sentinel value is needed
                ' and every scanned table counts.
                If Not Seeded Then
                    MinPointY = ds.Tables(Myi).Rows(0)(2)
                    MinPointX = ds.Tables(Myi).Rows(0)(1)
                    MaxPointY = ds.Tables(Myi).Rows(0)(2)
                    MaxPointX = ds.Tables(Myi).Rows(0)(1)
                    Seeded = True
                End If
                For Each MyRow In MyRows
                    If CDbl(MyRow(2)) < MinPointY Then MinPointY = MyRow(2)
                    If CDbl(MyRow(2)) > MaxPointY Then MaxPointY = MyRow(2)
                    If CDbl(MyRow(1)) < MinPointX Then MinPointX = MyRow(1)
                    If CDbl(MyRow(1)) > MaxPointX Then MaxPointX = MyRow(1)
                Next
            End If
        Next
        ' The points are built as (column 2, column 1). From here on, world X is the column-2
        ' value and world Y is the column-1 value.
        Dim Min As New CAD.Drawing.Point(MinPointY, MinPointX, 0)
        Dim Max As New CAD.Drawing.Point(MaxPointY, MaxPointX, 0)
        ' The center is the midpoint of each axis; for example, a minimum of 100 and a maximum of
        ' 300 give 200.
        Dim Center As New CAD.Drawing.Point((MaxPointY + MinPointY) / 2, (MaxPointX + MinPointX) / 2, 0)
        ''World
        WorldExtrm.MinPoint = Min
        WorldExtrm.MaxPoint = Max
        WorldExtrm.CenPoint = Center
        Return WorldExtrm
    End Function

    ''' <summary>
    ''' Create Screen extremas based on world extrem!
    ''' </summary>
    ''' <param name="MyWrld">World coordinate structure.</param>
    ''' <param name="obj">Display control to draw on.</param>
    ''' <param name="PanDx">Pan delta X.</param>
    ''' <param name="PanDy">Pan delta Y.</param>
    ''' <returns>Screen extrem.</returns>
    Public Function ScreenExtrem(ByVal MyWrld As CAD.World, ByVal obj As PictureBox, Optional ByVal PanDx As Double = 0, Optional ByVal PanDy As Double = 0) As CAD.Screen
        ''Screen
        Dim MyScrn As New CAD.Screen
        With MyScrn
            ''Display scale based on the screen and drawing extents
            If .m = 0 Then .m = Math.Min(obj.Width / (MyWrld.MaxPoint.X - MyWrld.MinPoint.X + PanDx), obj.Height / (MyWrld.MaxPoint.Y - MyWrld.MinPoint.Y + PanDy))
            ' Half of the unused visible span is spread on each side to center the world. In the
            ' example, Y shows 300 units for a span of 200, so MinPoint.Y = world MinPoint.Y - 50.
            .MinPoint = New CAD.Drawing.Point(MyWrld.MinPoint.X + (((MyWrld.MaxPoint.X - MyWrld.MinPoint.X) - (obj.Width / .m)) / 2), MyWrld.MinPoint.Y + (((MyWrld.MaxPoint.Y - MyWrld.MinPoint.Y) - (obj.Height / .m)) / 2), 0)
            ' MinPoint must be set before this line, because MaxPoint and CenPoint are derived
            ' from it.
            .MaxPoint = New CAD.Drawing.Point((obj.Width / .m) + MyScrn.MinPoint.X, (obj.Height / .m) + MyScrn.MinPoint.Y, 0)
            .CenPoint = New CAD.Drawing.Point((MyScrn.MinPoint.X + MyScrn.MaxPoint.X) / 2, (MyScrn.MinPoint.Y + MyScrn.MaxPoint.Y) / 2, 0)
        End With
        Return MyScrn
    End Function


    ''' <summary>
    ''' Function validate invalid number input with diferent decimal separator
    ''' </summary>
    ''' <param name="strValidation">String number to validate</param>
    ''' <returns>Parsable number</returns>
    Public Function ValidateNumberDecimalSeparator(ByVal strValidation As String) As String
        ''Returns local Decimal separator.
        Dim strDecimalSeparator As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        ' Every occurrence is replaced, so digit-group marks also become decimal marks. Separators
        ' other than "." or "," leave the string unchanged.
        Select Case strDecimalSeparator
            Case "."
                strValidation = strValidation.Replace(",", strDecimalSeparator)
            Case ","
                strValidation = strValidation.Replace(".", strDecimalSeparator)
        End Select
        Return strValidation
    End Function


End Module
