' Holds the field declarations of a Windows Forms window that has a menu bar, a toolbar, a status
' bar and two data grids inside a split container, plus one text helper. Each control field is
' declared WithEvents, so event handlers in the class can bind to it with Handles clauses. The
' helper rewrites numeric text so that its decimal mark matches the current culture, which lets
' culture-aware parsing read it. Empty input is mapped to "0" before any swapping happens.
Imports System.Globalization
Imports KoordinatEditoru
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are Friend, other code in the same assembly can reach these controls,
    ''' not only this form.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    ''' <summary>
    ''' The two grids are separate controls, and these declarations do not tie any column field to a
    ''' grid. Check where each column is added to a grid's Columns collection before moving or
    ''' renaming one.
    ''' </summary>
    Friend WithEvents ObservationsGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PointsGridView As System.Windows.Forms.DataGridView
    Friend WithEvents NN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Z As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aciklama As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GelismisKoordinatDuzenleyiciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JXLDetayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Like the earlier column fields, these are text box columns, so a user edits their cells
    ''' through a text box.
    ''' </summary>
    Friend WithEvents DN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AYUKS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RYUK As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TANIM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HesapX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HesapY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HesapZ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem

    'Converts numbers "," to "." and vice versa
    Function ValidateNumberDecimalSeparator(ByVal strValidation As String) As String

        ' The argument must not be Nothing, because Trim is called on it first. Or evaluates both
        ' sides, and both sides test the same thing, so a string of only spaces such as "   " also
        ' counts as empty.
        If strValidation.Trim() = "" Or strValidation.Trim = String.Empty Then
            ' Returning "0" gives callers a string that parses as zero under either decimal mark,
            ' where an empty string would fail to parse.
            strValidation = "0"
            Return strValidation
        End If

        ' The separator is read from the current thread's culture on every call, so a culture
        ' change between calls changes the output.
        Dim sep As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        ' Only "." and "," are handled. Under a culture with any other decimal mark, non-empty
        ' text is returned unchanged.
        Select Case sep.Trim
            Case "."
                ' Every comma is replaced, so "3,14" becomes "3.14". A grouped value such as
                ' "1,234.5" becomes "1.234.5", which holds two marks, so input is expected to
                ' carry no group separators.
                strValidation = strValidation.Replace(",", sep)
            Case ","
                ' This is the mirror case: "3.14" becomes "3,14" under a culture such as Turkish,
                ' which writes the decimal mark as a comma.
                strValidation = strValidation.Replace(".", sep)
        End Select
        ' No parsing happens here, so non-numeric text such as "abc" passes through as given.
        ' Leading or trailing spaces on non-empty input are also kept.
        Return strValidation
    End Function


End Class
