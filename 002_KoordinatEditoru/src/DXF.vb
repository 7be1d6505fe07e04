''' <summary>
''' Writes a CAD.Drawing to a text DXF file as pairs of lines, a group code followed by its value.
''' Out calls the private builders in a fixed sequence: the header and linetype table, then the
''' layer table and an empty BLOCKS section, then the ENTITIES section with points, texts and lines,
''' and finally the footer. Each builder returns a trimmed string that WriteLine terminates. The
''' pieces join because a chunk ending with a 0 group code leaves the next chunk to begin with a
''' bare keyword. Every coordinate is formatted with the invariant culture, with the drawing's Y
''' under group 10 and X under group 20.
''' </summary>
Public Class DXF
    Public Sub Out(ByVal mDrawing As CAD.Drawing, ByVal strFile As String)
        Try
            ' A StreamWriter opened on a path creates the file or overwrites an existing one, and
            ' the Using block disposes it even when a builder throws.
            Using objSW As New System.IO.StreamWriter(strFile)

                objSW.WriteLine(DXFHeader(mDrawing))

                ' The header leaves the TABLES section open after the LTYPE table, so the layer
                ' table must come next, even when empty; DXFLayers closes TABLES.
                objSW.WriteLine(DXFLayers(mDrawing.Layers))

                ' Points must be written before texts and lines, even when there are none:
                ' DXFPoints opens the ENTITIES section that DXFTexts and DXFLines continue, and
                ' DXFFooter closes it.
                objSW.WriteLine(DXFPoints(mDrawing.Points))
                ' Texts and lines are skipped when empty because their builders would return an
                ' empty string, and WriteLine would then emit a blank line that shifts every
                ' following code/value pair.
                If mDrawing.Texts.Count > 0 Then objSW.WriteLine(DXFTexts(mDrawing.Texts))
                If mDrawing.Lines.Count > 0 Then objSW.WriteLine(DXFLines(mDrawing.Lines))

                ' The footer starts with ENDSEC and supplies no 0 code of its own, relying on the
                ' trailing 0 that ends the previous entity chunk.
                objSW.WriteLine(DXFFooter())

                objSW.Close()
            End Using

        Catch ex As Exception
            ' Any failure is only shown in a message box and not rethrown, so the caller cannot
            ' tell that the file may be left partly written.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the HEADER section with extents and limits, then opens TABLES and writes a complete
    ''' LTYPE table.
    ''' </summary>
    Private Function DXFHeader(ByVal mDrawing As CAD.Drawing) As String
        Dim strHeader As String = "  0" & vbCrLf
        strHeader &= "SECTION" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "HEADER" & vbCrLf
        strHeader &= "  9" & vbCrLf
        ' The extents take all three coordinates from MinPoint and MaxPoint, while the limits
        ' below use only the X and Y values of the same points.
        strHeader &= "$EXTMIN" & vbCrLf
        strHeader &= " 10" & vbCrLf
        strHeader &= mDrawing.MinPoint.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= " 20" & vbCrLf
        strHeader &= mDrawing.MinPoint.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= " 30" & vbCrLf
        strHeader &= mDrawing.MinPoint.Z.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= "  9" & vbCrLf
        strHeader &= "$EXTMAX" & vbCrLf
        strHeader &= " 10" & vbCrLf
        strHeader &= mDrawing.MaxPoint.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= " 20" & vbCrLf
        strHeader &= mDrawing.MaxPoint.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= " 30" & vbCrLf
        strHeader &= mDrawing.MaxPoint.Z.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= "  9" & vbCrLf
        strHeader &= "$LIMMIN" & vbCrLf
        strHeader &= " 10" & vbCrLf
        strHeader &= mDrawing.MinPoint.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= " 20" & vbCrLf
        strHeader &= mDrawing.MinPoint.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= "  9" & vbCrLf
        strHeader &= "$LIMMAX" & vbCrLf
        strHeader &= " 10" & vbCrLf
        strHeader &= mDrawing.MaxPoint.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= " 20" & vbCrLf
        strHeader &= mDrawing.MaxPoint.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
        strHeader &= " 0" & vbCrLf
        strHeader &= "ENDSEC" & vbCrLf
        strHeader &= "  0" & vbCrLf
        strHeader &= "SECTION" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "TABLES" & vbCrLf
        strHeader &= "  0" & vbCrLf
        strHeader &= "TABLE" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "LTYPE" & vbCrLf
        ' The table's entry count of 5 matches the five linetypes defined below: CONTINUOUS, DOT,
        ' HIDDEN, DASHDOT and DASHED.
        strHeader &= " 70" & vbCrLf
        strHeader &= " 5" & vbCrLf
        strHeader &= " 0" & vbCrLf
        strHeader &= "LTYPE" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "CONTINUOUS" & vbCrLf
        strHeader &= " 70" & vbCrLf
        strHeader &= " 64" & vbCrLf
        strHeader &= " 3" & vbCrLf
        strHeader &= "Solid line" & vbCrLf
        ' Group 72 holds the alignment code 65, the character A. Group 73 counts the dash
        ' elements, here zero, so the total pattern length in group 40 is 0.0.
        strHeader &= " 72" & vbCrLf
        strHeader &= " 65" & vbCrLf
        strHeader &= " 73" & vbCrLf
        strHeader &= " 0" & vbCrLf
        strHeader &= " 40" & vbCrLf
        strHeader &= "0.0" & vbCrLf
        strHeader &= " 0" & vbCrLf
        strHeader &= "LTYPE" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "DOT" & vbCrLf
        strHeader &= "    70" & vbCrLf
        strHeader &= " 64" & vbCrLf
        strHeader &= "  3" & vbCrLf
        strHeader &= ". . . . . . . . . . . . . . ." & vbCrLf
        strHeader &= " 72" & vbCrLf
        strHeader &= "  65" & vbCrLf
        strHeader &= " 73" & vbCrLf
        strHeader &= "  2" & vbCrLf
        ' Each 49 value is one pattern element: a positive value is a dash, a negative value is a
        ' gap and zero is a dot. Group 40 is their absolute sum, so for DOT it is 0 + 0.25 = 0.25.
        strHeader &= " 40" & vbCrLf
        strHeader &= "0.25" & vbCrLf
        strHeader &= "  49" & vbCrLf
        strHeader &= "0.0" & vbCrLf
        strHeader &= "  49" & vbCrLf
        strHeader &= "-0.25" & vbCrLf
        strHeader &= " 0" & vbCrLf
        strHeader &= "LTYPE" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "HIDDEN" & vbCrLf
        strHeader &= " 70" & vbCrLf
        strHeader &= " 64" & vbCrLf
        strHeader &= "  3" & vbCrLf
        strHeader &= "__ __ __ __ __ __ __ __ __ __" & vbCrLf
        strHeader &= " 72" & vbCrLf
        strHeader &= "  65" & vbCrLf
        strHeader &= " 73" & vbCrLf
        strHeader &= "  2" & vbCrLf
        ' For HIDDEN the total is the 0.25 dash plus the 0.125 gap, giving 0.375.
        strHeader &= " 40" & vbCrLf
        strHeader &= "0.375" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "0.25" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "-0.125" & vbCrLf
        strHeader &= " 0" & vbCrLf
        strHeader &= "LTYPE" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "DASHDOT" & vbCrLf
        strHeader &= "70" & vbCrLf
        strHeader &= " 64" & vbCrLf
        strHeader &= "  3" & vbCrLf
        strHeader &= " __ . __ . __ . __ . __ . __ " & vbCrLf
        strHeader &= " 72" & vbCrLf
        strHeader &= "  65" & vbCrLf
        strHeader &= " 73" & vbCrLf
        ' For DASHDOT the four elements 0.5, -0.25, 0.0 and -0.25 give a total length of 0.5 +
        ' 0.25 + 0 + 0.25 = 1.0.
        strHeader &= "  4" & vbCrLf
        strHeader &= " 40" & vbCrLf
        strHeader &= "1.0" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "0.5" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "-0.25" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "0.0" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "-0.25" & vbCrLf
        strHeader &= "  0" & vbCrLf
        strHeader &= "LTYPE" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= "DASHED" & vbCrLf
        strHeader &= " 70" & vbCrLf
        strHeader &= " 64" & vbCrLf
        strHeader &= "  3" & vbCrLf
        strHeader &= "__ __ __ __ __ __ __ __ __ __" & vbCrLf
        strHeader &= " 72" & vbCrLf
        strHeader &= "  65" & vbCrLf
        strHeader &= " 73" & vbCrLf
        strHeader &= "  2" & vbCrLf
        strHeader &= " 40" & vbCrLf
        ' For DASHED the total is the 0.5 dash plus the 0.25 gap, giving 0.75.
        strHeader &= "0.75" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "0.5" & vbCrLf
        strHeader &= " 49" & vbCrLf
        strHeader &= "-0.25" & vbCrLf
        strHeader &= " 0" & vbCrLf
        strHeader &= "ENDTAB" & vbCrLf

        ' Trim strips the leading spaces of the first group code and the final line break, and
        ' WriteLine in Out restores the break.
        Return strHeader.Trim()
    End Function

    ''' <summary>
    ''' Writes the LAYER table, closes TABLES and then writes an empty BLOCKS section, so the entity
    ''' section can follow directly.
    ''' </summary>
    Private Function DXFLayers(ByVal mLayers As Collection) As String
        Dim strAll As String = "  0" & vbCrLf
        strAll &= "TABLE" & vbCrLf
        strAll &= "  2" & vbCrLf
        strAll &= "LAYER" & vbCrLf
        strAll &= " 70" & vbCrLf
        ' The declared count is one more than the collection size, so three layers give 4.
        strAll &= "   " & (mLayers.Count + 1).ToString & vbCrLf
        strAll &= "  0" & vbCrLf
        ' Every layer gets flag 64, color 1 and linetype CONTINUOUS whatever else it holds. Each
        ' entry ends with a 0 line that serves as the group code for the next LAYER or for ENDTAB,
        ' and an empty collection puts the opening 0 directly before ENDTAB.
        For Each oLayer As CAD.Drawing.Layer In mLayers
            strAll &= "LAYER" & vbCrLf
            strAll &= "  2" & vbCrLf
            strAll &= oLayer.Adi & vbCrLf
            strAll &= "70" & vbCrLf
            strAll &= " 64" & vbCrLf
            strAll &= "62" & vbCrLf
            strAll &= "1" & vbCrLf
            strAll &= "6" & vbCrLf
            strAll &= "CONTINUOUS" & vbCrLf
            strAll &= "0" & vbCrLf
        Next
        strAll &= "ENDTAB" & vbCrLf
        strAll &= "  0" & vbCrLf
        strAll &= "ENDSEC" & vbCrLf
        strAll &= "  0" & vbCrLf
        strAll &= "SECTION" & vbCrLf
        strAll &= "  2" & vbCrLf
        strAll &= "BLOCKS" & vbCrLf
        strAll &= "  0" & vbCrLf
        strAll &= "ENDSEC" & vbCrLf

        Return strAll.Trim()
    End Function

    ''' <summary>
    ''' Opens ENTITIES and ends with a 0 code even when there are no points, which is what lets a
    ''' bare TEXT, LINE or ENDSEC follow.
    ''' </summary>
    Private Function DXFPoints(ByVal mPoints As Collection) As String
        Dim strAll As String = "  0" & vbCrLf
        strAll &= "SECTION" & vbCrLf
        strAll &= "  2" & vbCrLf
        strAll &= "ENTITIES" & vbCrLf
        strAll &= "  0" & vbCrLf
        For Each oPoint As CAD.Drawing.Point In mPoints
            strAll &= "POINT" & vbCrLf
            strAll &= "  8" & vbCrLf
            ' Group 8 carries the point's layer name, read from Tabaka.Adi, the same property that
            ' DXFLayers writes into the layer table.
            strAll &= oPoint.Tabaka.Adi & vbCrLf
            strAll &= " 10" & vbCrLf
            strAll &= oPoint.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            strAll &= " 20" & vbCrLf
            strAll &= oPoint.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            strAll &= " 30" & vbCrLf
            strAll &= oPoint.Z.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            strAll &= "  0" & vbCrLf
        Next

        Return strAll.Trim()
    End Function

    ''' <summary>
    ''' Each entity starts with the bare TEXT keyword, because its 0 code comes from the end of the
    ''' preceding chunk, and ends with its own 0 for whatever follows.
    ''' </summary>
    Private Function DXFTexts(ByVal mTexts As Collection) As String
        Dim sAll As String = String.Empty

        For Each oText As CAD.Drawing.Text In mTexts
            sAll &= "TEXT" & vbCrLf
            sAll &= "  8" & vbCrLf
            sAll &= oText.Tabaka.Adi & vbCrLf
            sAll &= " 10" & vbCrLf
            sAll &= oText.P1.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 20" & vbCrLf
            sAll &= oText.P1.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 30" & vbCrLf
            sAll &= oText.P1.Z.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            ' The height in group 40 comes from Boyut and the text string in group 1 comes from
            ' Metin.
            sAll &= " 40" & vbCrLf
            sAll &= oText.Boyut.ToString & vbCrLf
            sAll &= "  1" & vbCrLf
            sAll &= oText.Metin & vbCrLf
            sAll &= "  0" & vbCrLf
        Next

        Return sAll.Trim
    End Function

    ''' <summary>
    ''' Lines follow the same chaining as texts. P1 becomes the start point in groups 10/20/30 and
    ''' P2 the end point in groups 11/21/31, and each line names CONTINUOUS explicitly in group 6.
    ''' </summary>
    Private Function DXFLines(ByVal mLines As Collection) As String
        Dim sAll As String = String.Empty

        For Each oLine As CAD.Drawing.Line In mLines
            sAll &= "LINE" & vbCrLf
            sAll &= " 8" & vbCrLf
            sAll &= oLine.Tabaka.Adi & vbCrLf
            sAll &= " 6" & vbCrLf
            sAll &= "CONTINUOUS" & vbCrLf
            sAll &= " 10" & vbCrLf
            sAll &= oLine.P1.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 20" & vbCrLf
            sAll &= oLine.P1.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 30" & vbCrLf
            sAll &= oLine.P1.Z.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 11" & vbCrLf
            sAll &= oLine.P2.Y.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 21" & vbCrLf
            sAll &= oLine.P2.X.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 31" & vbCrLf
            sAll &= oLine.P2.Z.ToString(Globalization.CultureInfo.InvariantCulture) & vbCrLf
            sAll &= " 0" & vbCrLf
        Next

        Return sAll.Trim
    End Function

    ''' <summary>
    ''' The footer closes ENTITIES and ends the file with EOF. WriteLine adds the final line break,
    ''' since EOF is written without one.
    ''' </summary>
    Private Function DXFFooter() As String
        Dim strFooter As String = String.Empty

        strFooter &= "ENDSEC" & vbCrLf
        strFooter &= "  0" & vbCrLf
        strFooter &= "EOF"

        Return strFooter.Trim()
    End Function
End Class
