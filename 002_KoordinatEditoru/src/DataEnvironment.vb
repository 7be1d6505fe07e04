' Keeps a drawing's geometry in an in-memory DataSet of seven tables: Point, Line, Pline, Text,
' Ellipse, Layer and Triangle. The tables are built once, when the object is constructed. The New
' methods append typed rows, except NewLayer, which updates a layer that already has the given
' name instead of adding a second one. Write dumps every table to XML. ToDrawing turns only the
' Point rows into a CAD.Drawing with two fixed layers. NewLayer and ToDrawing also read the shared
' mdlGeodesy module, so that module must be set up before they are called.
Option Explicit On

Public Class DataEnvironment
    ''' <summary>
    ''' Created by both constructors; every other member assumes it is not Nothing and that it holds
    ''' the seven tables built by CreateDataSet.
    ''' </summary>
    Public Ds As DataSet
    ''' <summary>
    ''' Set only by the one-argument constructor. Write takes its own path argument rather than
    ''' reading this field.
    ''' </summary>
    Public File As String

    ''' <summary>
    ''' DataSet.Clear removes the rows of every table but keeps the tables and their columns, so the
    ''' New methods still work afterwards.
    ''' </summary>
    Public Sub Clear()
        Ds.Clear()
    End Sub
    Public Sub New()
        Ds = CreateDataSet("DataEnvironment")
    End Sub
    Public Sub New(ByVal mFile As String)
        File = mFile
        Ds = CreateDataSet("DataEnvironment")
    End Sub

    ''' <summary>
    ''' Acts as an upsert keyed on Name: a new name adds a row, and a known name overwrites that
    ''' layer's Color and Visible. The Layer table has no unique constraint, so this search is what
    ''' keeps names from repeating.
    ''' </summary>
    Public Sub NewLayer(ByVal mName As String, ByVal mColor As Integer, ByVal mVisible As Boolean)
        Dim mblnFind As Boolean = False
        Dim i As Integer

        ' The existence check scans the Layer table of mdlGeodesy.MyDataEnvironment rather than
        ' this instance's Ds. The scan stops at the first match.
        With mdlGeodesy.MyDataEnvironment
            ' The loop runs from 1 to Count and reads Rows(i - 1), which covers indexes 0 to
            ' Count-1. An empty table skips the loop, and the name counts as new.
            For i = 1 To .Ds.Tables("Layer").Rows.Count
                If .Ds.Tables("Layer").Rows(i - 1).Item("Name") = mName Then
                    mblnFind = True
                    Exit For
                End If
            Next i
        End With

        If mblnFind = False Then
            Dim mnewrow As DataRow
            mnewrow = Ds.Tables("Layer").NewRow
            mnewrow.Item("Name") = mName
            mnewrow.Item("Color") = mColor
            mnewrow.Item("Visible") = mVisible
            mdlGeodesy.MyDataEnvironment.Ds.Tables("Layer").Rows.Add(mnewrow)
        Else
            Dim mrows() As DataRow
            ' Single quotes in the name are doubled so the filter expression stays valid: the name
            ' O'Neil becomes Name='O''Neil'. The first match found is the one that gets updated.
            mrows = Ds.Tables("Layer").Select("Name='" & Replace(mName, "'", "''") & "'")
            mrows(0).Item("Name") = mName
            mrows(0).Item("Color") = mColor
            mrows(0).Item("Visible") = mVisible
            ' AcceptChanges commits every pending change in the table, including rows added
            ' earlier, so they all return to the Unchanged state.
            mdlGeodesy.MyDataEnvironment.Ds.Tables("Layer").AcceptChanges()
        End If
    End Sub
    ''' <summary>
    ''' No check is made that the layer exists. Layer is a plain string column with no relation to
    ''' the Layer table, so a point can name a layer that has no Layer row.
    ''' </summary>
    Public Sub NewPoint(ByVal mstrLayerName As String, ByVal mstrNo As String, _
                    ByVal mdblX As Double, ByVal mdblY As Double, ByVal mdblZ As Double)
        Dim mnewrow As DataRow
        mnewrow = Ds.Tables("Point").NewRow
        mnewrow.Item("No") = mstrNo
        mnewrow.Item("X") = mdblX
        mnewrow.Item("Y") = mdblY
        mnewrow.Item("Z") = mdblZ
        mnewrow.Item("Layer") = mstrLayerName
        Ds.Tables("Point").Rows.Add(mnewrow)
    End Sub
    ''' <summary>
    ''' Appends one Text row. The layer name is stored as given and is not checked against the Layer
    ''' table.
    ''' </summary>
    Public Sub NewText(ByVal mstrLayerName As String, ByVal mstrText As String, _
                    ByVal mdblX As Double, ByVal mdblY As Double, ByVal mdblHeight As Double, _
                     ByVal mdblRotation As Double)

        Dim mnewrow As DataRow
        mnewrow = Ds.Tables("Text").NewRow
        mnewrow.Item("Text") = mstrText
        mnewrow.Item("X") = mdblX
        mnewrow.Item("Y") = mdblY
        mnewrow.Item("Height") = mdblHeight
        mnewrow.Item("Rotation") = mdblRotation
        mnewrow.Item("Layer") = mstrLayerName
        Ds.Tables("Text").Rows.Add(mnewrow)
    End Sub
    ''' <summary>
    ''' Width and Type are declared Byte here and in the table, so only values from 0 to 255 fit.
    ''' The Z values are stored even though ToDrawing reads no Line rows.
    ''' </summary>
    Public Sub NewLine(ByVal mstrLayerName As String, ByVal mstrID As String, _
                    ByVal mdblX1 As Double, ByVal mdblY1 As Double, ByVal mdblZ1 As Double, _
                    ByVal mdblX2 As Double, ByVal mdblY2 As Double, ByVal mdblZ2 As Double, _
                    ByVal mbytWidth As Byte, ByVal mbytType As Byte)
        Dim mnewrow As DataRow
        mnewrow = Ds.Tables("Line").NewRow
        mnewrow.Item("ID") = mstrID
        mnewrow.Item("X1") = mdblX1
        mnewrow.Item("Y1") = mdblY1
        mnewrow.Item("Z1") = mdblZ1
        mnewrow.Item("X2") = mdblX2
        mnewrow.Item("Y2") = mdblY2
        mnewrow.Item("Z2") = mdblZ2
        mnewrow.Item("Layer") = mstrLayerName
        mnewrow.Item("Width") = mbytWidth
        mnewrow.Item("Type") = mbytType
        Ds.Tables("Line").Rows.Add(mnewrow)
    End Sub
    ''' <summary>
    ''' IgnoreSchema writes only the data: the root element takes the DataSet name, each row becomes
    ''' an element named after its table, and the column types are not recorded. Tables with no rows
    ''' produce no elements.
    ''' </summary>
    Public Sub Write(ByVal mFile As String)
        Ds.WriteXml(mFile, XmlWriteMode.IgnoreSchema)
    End Sub

    ''' <summary>
    ''' The table names created here are the keys that every other method looks up. Renaming one
    ''' means changing each lookup that uses it.
    ''' </summary>
    Private Function CreateDataSet(ByVal DataSetName As String) As DataSet

        ' This local Ds hides the field of the same name; the constructors store the returned set
        ' in the field.
        Dim Ds As New DataSet(DataSetName)

        'register the used tables
        Ds.Tables.Add(MakeTablePoint())
        Ds.Tables.Add(MakeTableLine())
        Ds.Tables.Add(MakeTablePLine())
        Ds.Tables.Add(MakeTableText())
        Ds.Tables.Add(MakeTableEllipse())
        Ds.Tables.Add(MakeTableLayer())
        Ds.Tables.Add(MakeTableTriangle())
        Return Ds
    End Function
    Private Function MakeTablePoint() As DataTable
        Dim newTable As New DataTable("Point")
        Dim myColumn As DataColumn
        myColumn = New DataColumn("No", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("X", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Layer", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        Return newTable
    End Function
    Private Function MakeTableLine() As DataTable
        Dim newTable As New DataTable("Line")
        Dim myColumn As DataColumn
        myColumn = New DataColumn("ID", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("X1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)

        myColumn = New DataColumn("X2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)

        myColumn = New DataColumn("Layer", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Width", Type.GetType("System.Byte"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Type", Type.GetType("System.Byte"))
        newTable.Columns.Add(myColumn)
        Return newTable
    End Function
    Private Function MakeTablePLine() As DataTable
        ' The table is named "Pline", and its columns match the Line table, including Width and
        ' Type.
        Dim newTable As New DataTable("Pline")
        Dim myColumn As DataColumn
        myColumn = New DataColumn("ID", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("X1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)

        myColumn = New DataColumn("X2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)

        myColumn = New DataColumn("Layer", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)

        myColumn = New DataColumn("Width", Type.GetType("System.Byte"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Type", Type.GetType("System.Byte"))
        newTable.Columns.Add(myColumn)
        Return newTable
    End Function
    Private Function MakeTableText() As DataTable
        Dim newTable As New DataTable("Text")
        Dim myColumn As DataColumn
        myColumn = New DataColumn("Text", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("X", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Height", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Rotation", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Layer", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        Return newTable
    End Function
    Private Function MakeTableEllipse() As DataTable
        Dim newTable As New DataTable("Ellipse")
        Dim myColumn As DataColumn
        myColumn = New DataColumn("X", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("A", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("B", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Layer", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        Return newTable
    End Function
    ''' <summary>
    ''' Name is only a column, not a primary key; NewLayer keeps the names distinct.
    ''' </summary>
    Private Function MakeTableLayer() As DataTable
        Dim newTable As New DataTable("Layer")
        Dim myColumn As DataColumn
        myColumn = New DataColumn("Name", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Color", Type.GetType("System.Int32"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Visible", Type.GetType("System.Boolean"))
        newTable.Columns.Add(myColumn)
        Return newTable
    End Function
    ''' <summary>
    ''' Holds three vertices per row, each with X, Y and Z, plus an ID and a layer name. It has no
    ''' Width or Type columns.
    ''' </summary>
    Private Function MakeTableTriangle() As DataTable
        Dim newTable As New DataTable("Triangle")
        Dim myColumn As DataColumn
        myColumn = New DataColumn("ID", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("X1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z1", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("X2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z2", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("X3", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Y3", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Z3", Type.GetType("System.Double"))
        newTable.Columns.Add(myColumn)
        myColumn = New DataColumn("Layer", Type.GetType("System.String"))
        newTable.Columns.Add(myColumn)
        Return newTable
    End Function

    ''' <summary>
    ''' Only the Point table is converted. Each row yields one CAD point on NOKTA and one label on
    ''' NOKTA_NO, so n points give n Points and n Texts.
    ''' </summary>
    Public Function ToDrawing() As CAD.Drawing
        Dim mDrawing As New CAD.Drawing()
        mDrawing.Layers.Add(New CAD.Drawing.Layer("NOKTA"))
        mDrawing.Layers.Add(New CAD.Drawing.Layer("NOKTA_NO"))

        With mDrawing
            ' The bounds are taken from mdlGeodesy.MyWorld, not from the points, so points lying
            ' outside that range do not widen them. MyWorld's X is the easting, so it becomes Y,
            ' as the points' Y column does.
            .MinPoint = New CAD.Drawing.Point With {.X = mdlGeodesy.MyWorld.MinPoint.Y, .Y = mdlGeodesy.MyWorld.MinPoint.X, .Z = mdlGeodesy.MyWorld.MinPoint.Z}
        End With
        With mDrawing
            ' The same axis swap as for the minimum is applied here, so the two corners stay
            ' consistent.
            .MaxPoint = New CAD.Drawing.Point With {.X = mdlGeodesy.MyWorld.MaxPoint.Y, .Y = mdlGeodesy.MyWorld.MaxPoint.X, .Z = mdlGeodesy.MyWorld.MaxPoint.Z}
        End With

        Dim mrow As DataRow
        Dim pt As CAD.Drawing.Point
        Dim pt_no As CAD.Drawing.Text
        ' The rows are visited in table order, so the drawing lists points in the order they were
        ' added.
        For Each mrow In Ds.Tables("Point").Rows
            pt = New CAD.Drawing.Point
            pt.Nn = mrow("No")
            pt.X = mrow("X")
            pt.Y = mrow("Y")
            pt.Z = mrow("Z")
            ' A new Layer instance is created for each point; it carries the same name as the
            ' layer registered above but is a separate object.
            pt.Tabaka = New CAD.Drawing.Layer("NOKTA")
            mDrawing.Points.Add(pt)

            ' The label text is the point's No value, and the label is placed at the point's
            ' position.
            pt_no = New CAD.Drawing.Text()
            pt_no.Metin = pt.Nn
            pt_no.P1 = pt
            pt_no.Tabaka = New CAD.Drawing.Layer("NOKTA_NO")
            ' Every label gets the same fixed Boyut and Yon values; nothing in the row affects
            ' them.
            pt_no.Boyut = 2
            pt_no.Yon = 0.0
            mDrawing.Texts.Add(pt_no)
        Next
        Return mDrawing
    End Function
End Class
