' Rewrites worksheet formulas for a repeatable group and rebuilds cell comments for this toolbar
' control. OverWriteFormula gathers each formula row's expression into dctAppendedFormula, keyed
' by "Sheet!Address", and relocates its cell references by the group's orientation. It then
' substitutes data codes into each expression and writes or appends it to the cell. NewCellAddress
' passes its result back through AppendCellRow and AppendCellColumn. Comment handling splits a
' cell comment at its first "Value" line: the generated part is returned and any lines above it
' are stored in dctUserDefinedComment.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports AlriDor
Partial Public Class ucRefreshToolbar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each RangeCollection entry is "SheetName+Address". The address must split on "_" into at
    ''' least six parts, because parts 3, 4 and 5 are read later. SheetName is the text replaced by
    ''' the entry's sheet when the orientation is "Sheet".
    ''' </summary>
    Private Sub OverWriteFormula(ByVal RangeCollection As String(), ByVal RepeatableGroupId As Integer, ByVal SheetName As String)
        Dim sFilter As String
        Dim drdesignerVar, drDataEntryFormula As DataRow
        Dim rowIteration, startcolumn, startRow, endcolumn, endRow As Integer
        Dim FaxFieldName, FaxFormName, NewTargetCellAddress, TargetCellAddress, NewFormula, TargetFormula, OldCellAddress, FaxCode, FaxCodeData, TargetCellSheetName As String
        Dim drDesigner As DataRow()
        Dim CellSheetNameandCellAddress As String()
        Dim sTest, strTablename1 As String
        Dim CurrentFaxFields As String
        Dim drDataEntryFormulaSelectResult As DataRow()
        Dim CellAddressResult As String
        Dim sFilter2 As String
        Dim OldFormulaCellAddress As Excel.Range
        Dim sCurentDesignerRowNo As String
        Dim FormulaCellAddress As String
        Dim ParsedRange() As String
        Dim pasernFormula As String
        Dim FieldList As String()
        Dim TargetCell As Excel.Range
        Dim SourceCellRow As Integer
        Dim SourceCellColumn As Integer
        Dim DesignTargetCellRow As Integer
        Dim DesignTargetCellColumn As Integer
        Dim SourceCellAddress As String
        Dim TargetCellAddressX As String
        Try
            endcolumn = 0
            sTest = "%FAX%"
            sCurentDesignerRowNo = "RepeatableGroupID= '" & RepeatableGroupId & "'"
            sFilter2 = "RepeatableGrid= '" & RepeatableGroupId & "'"
            strTablename1 = "0"
            ' Only the first designer row matching the group is used. An unmatched group makes
            ' drDesigner(0) throw, which is logged and rethrown below.
            drDesigner = dsTemplateDesignData.Tables(1).Select(sCurentDesignerRowNo)
            Dim start As String = CommonFnct.GetOrientationType(drDesigner(0)("Orientation").ToString())
            startRow = Convert.ToInt64(drDesigner(0)("startRow"))
            startcolumn = Convert.ToInt64(drDesigner(0)("StartColumn"))
            endRow = Convert.ToInt64(drDesigner(0)("EndRow"))
            endcolumn = Convert.ToInt64(drDesigner(0)("EndColumn"))
            ' Each range entry is handled completely on its own: collect, rewrite, write, then
            ' clear dctAppendedFormula before the next entry.
            For rowIteration = 0 To RangeCollection.Length - 1
                ParsedRange = RangeCollection(rowIteration).Split("+")
                DesignTargetCellRow = Globals.ThisAddIn.Application.Worksheets(ParsedRange(0)).Range(ParsedRange(1)).Row
                DesignTargetCellColumn = Globals.ThisAddIn.Application.Worksheets(ParsedRange(0)).Range(ParsedRange(1)).Column
                ' Part 5 of this split decides overwrite versus append. Parts 3 and 4 go to
                ' GetFaxCodeData.
                FieldList = ParsedRange(1).Split("_")
                ' Picks only this group's appended-formula rows whose Formula contains "FAX"
                ' anywhere, because of the % wildcards on both sides of LIKE.
                sFilter = "RepeatableGrid= '" & RepeatableGroupId & "' and Formula like '" & sTest & "'"
                drDataEntryFormulaSelectResult = dtAppendedFormula.Select(sFilter)
                'Loop thru the collection of drDataEntryFormula which got through Select statement.
                dctAppendedFormula.Clear()
                For Each drDataEntryFormula In drDataEntryFormulaSelectResult
                    strTablename1 = drDataEntryFormula("FormulaID")
                    ' The cell that receives the formula is the named range "LBF_" plus FormulaID
                    ' on the row's SheetName. Its unanchored address forms the dictionary key.
                    OldFormulaCellAddress = Globals.ThisAddIn.Application.Worksheets(drDataEntryFormula("SheetName").ToString).Range("LBF_" & strTablename1)
                    ' For "Row" or "Column" orientation, the source cell reference is moved to a
                    ' new position. For "Sheet", only the sheet name inside the formula is
                    ' swapped.
                    If start <> "Sheet" Then
                        SourceCellRow = Globals.ThisAddIn.Application.Worksheets(drDataEntryFormula("CellSheetName").ToString).Range(drDataEntryFormula("CellAddress").ToString).Row
                        SourceCellColumn = Globals.ThisAddIn.Application.Worksheets(drDataEntryFormula("CellSheetName").ToString).Range(drDataEntryFormula("CellAddress").ToString).Column
                        ' NewCellAddress reports the relocated cell through AppendCellRow and
                        ' AppendCellColumn. A zero in either one means no target, and the row is
                        ' skipped.
                        NewCellAddress(startRow, startcolumn, endRow, endcolumn, DesignTargetCellRow, DesignTargetCellColumn, SourceCellRow, SourceCellColumn, start, drDataEntryFormula("SheetName").ToString)
                        If (AppendCellRow = 0 OrElse AppendCellColumn = 0) = False Then
                            TargetCell = Globals.ThisAddIn.Application.Worksheets(drDataEntryFormula("CellSheetName").ToString).cells(AppendCellRow, AppendCellColumn)
                            TargetCellAddressX = TargetCell.Address().Replace("$", "")
                            ' If an earlier row already targeted the same cell, rewriting
                            ' continues from that accumulated formula instead of the stored one.
                            ' That way several references in one cell are each relocated in turn.
                            If dctAppendedFormula.ContainsKey(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", "")) = False Then
                                NewFormula = drDataEntryFormula("Formula")
                            Else 'the same cell is modified twice in the iteration then choose the last modified formula
                                NewFormula = dctAppendedFormula.Item(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", ""))
                            End If
                            ' ReplaceCellAddress swaps the row's original CellAddress for the
                            ' relocated one, e.g. B5 becomes B9.
                            TargetFormula = ReplaceCellAddress(NewFormula, drDataEntryFormula("CellAddress").ToString, TargetCellAddressX)
                            If dctAppendedFormula.ContainsKey(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", "")) = True Then
                                dctAppendedFormula.Remove(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", ""))
                            End If
                            ' Remove followed by Add replaces the value for an existing key, so
                            ' each target cell keeps only its latest rewritten formula.
                            dctAppendedFormula.Add(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", ""), TargetFormula)
                        End If
                    Else
                        If dctAppendedFormula.ContainsKey(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", "")) = False Then
                            NewFormula = drDataEntryFormula("Formula")
                        Else 'the same cell is modified twice in the iteration then choose the last modified formula
                            NewFormula = dctAppendedFormula.Item(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", ""))
                        End If
                        ' Every occurrence of the SheetName argument in the formula is replaced
                        ' with the sheet from the current range entry.
                        TargetFormula = NewFormula.Replace(SheetName, ParsedRange(0))
                        If dctAppendedFormula.ContainsKey(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", "")) = True Then
                            dctAppendedFormula.Remove(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", ""))
                        End If
                        dctAppendedFormula.Add(drDataEntryFormula("SheetName") & "!" & OldFormulaCellAddress.Address().Replace("$", ""), TargetFormula)
                    End If
                Next
                For Each dctentry As KeyValuePair(Of String, String) In dctAppendedFormula
                    ' The key splits back into sheet and address, which are used for comment
                    ' handling and for writing the formula.
                    ParsedRange = dctentry.Key.Split("!")
                    TargetFormula = dctentry.Value
                    FormulaParsing(dctentry.Value)
                    ' In overwrite mode ("01" or "1"), the cell's existing comment is deleted
                    ' before the formula is replaced.
                    If FieldList(5).ToString() = "01" Or FieldList(5).ToString() = "1" Then
                        If Globals.ThisAddIn.Application.Worksheets(ParsedRange(0)).Range(ParsedRange(1)).comment Is Nothing = False Then
                            Globals.ThisAddIn.Application.Worksheets(ParsedRange(0)).Range(ParsedRange(1)).comment.delete
                        End If
                    End If
                    Dim sheetnameberforeCommentplacement As String = ParsedRange(0)
                    Dim CellAddressforCommentPlacment As String = ""
                    For Each row As DataRow In dtDesignerData.rows
                        ' On the first designer row the stored address is still "" and cannot
                        ' equal ParsedRange(1). So GetUserDefinedCommentsonly runs once per target
                        ' cell, and after that the condition stays false.
                        If (sheetnameberforeCommentplacement <> ParsedRange(0) OrElse CellAddressforCommentPlacment = ParsedRange(1)) = False Then
                            Call GetUserDefinedCommentsonly(ParsedRange(0), ParsedRange(1))
                            sheetnameberforeCommentplacement = ParsedRange(0)
                            CellAddressforCommentPlacment = ParsedRange(1)
                        End If
                        ' A data code that resolves to an empty string is written as 0, so the
                        ' formula never contains an empty operand.
                        FaxCodeData = CommonFnct.GetFaxCodeData(FieldList(3), FieldList(4), row("Data").ToString, ParsedRange(0), ParsedRange(1))
                        If FaxCodeData = "" Then
                            FaxCodeData = 0
                        End If
                        TargetFormula = dctentry.Value.Replace(row("Data").ToString, FaxCodeData)
                    Next
                    ' Every "=" is stripped, not just the leading one. A leading "+" is then
                    ' dropped, so "=+A1+B2" becomes "A1+B2".
                    TargetFormula = TargetFormula.Replace("=", "")
                    If TargetFormula.StartsWith("+") Then
                        TargetFormula = TargetFormula.Substring(1, TargetFormula.Length - 1)
                    End If
                    ' Overwrite mode writes "=(expr)". Otherwise "+(expr)" is appended to the
                    ' existing formula: "=(A1)" with expr B2 becomes "=(A1)+(B2)".
                    If FieldList(5).ToString() = "01" Or FieldList(5).ToString() = "1" Then
                        Globals.ThisAddIn.Application.Worksheets(ParsedRange(0)).Range(ParsedRange(1)).formula = "=(" & TargetFormula & ")"
                    Else
                        Globals.ThisAddIn.Application.Worksheets(ParsedRange(0)).Range(ParsedRange(1)).formula = Globals.ThisAddIn.Application.Worksheets(ParsedRange(0)).Range(ParsedRange(1)).formula & "+" & "(" & TargetFormula & ")"
                    End If
                Next
                ' User-defined comments collected for this range entry are put back only after all
                ' of its target cells have been written.
                Call SetUserDefinedComments()
                dctAppendedFormula.Clear()
            Next
        Catch ex As Exception
            ' Logged with the add-in's error tag, then rethrown so the caller still sees the
            ' failure.
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Maps orientation codes: VA and VR give "Row", HA and HC give "Column", and any other value,
    ''' including an empty one, gives "Sheet".
    ''' </summary>
    Private Function GetOrientationType(ByVal Orientation As String) As String
        Try
            If Orientation = "VA" Then
                Return "Row"
            ElseIf Orientation = "VR" Then
                Return "Row"
            ElseIf Orientation = "HA" Then
                Return "Column"
            ElseIf Orientation = "HC" Then
                Return "Column"
            Else
                Return "Sheet"
            End If
        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds the generated comment text from the file name found by ApplicationFileID. It has four
    ''' lines: value, file and page, form type, field name. The first line starts with "Value",
    ''' which GetNonUserDefinedComment relies on to find where the generated part begins.
    ''' </summary>
    Private Function GetDataComment(ByVal ApplicationFileID As String, ByVal FFValue As String, ByVal FilePageNo As String, ByVal FaxFormName As String, ByVal FaxFieldName As String) As String
        Dim sFilter As String
        Dim drTemplateFiles As DataRow()
        Try
            sFilter = "ApplicationFileID= '" & ApplicationFileID & "'"
            ' If no template file matches, drTemplateFiles(0) throws an index error, which is
            ' logged and rethrown.
            drTemplateFiles = dstemplateinfo.Tables(1).Select(sFilter)
            Return "Value: " & FFValue & vbNewLine & "File: " & drTemplateFiles(0)("FileName").ToString & ", PageNo: " & FilePageNo & vbNewLine & "Form Type: " & FaxFormName & vbNewLine & FaxFieldName
        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function
    Private Function GetDataComment(ByVal ApplicationFileID As String, ByVal FFValue As String, ByVal FilePageNo As String, ByVal FaxFormName As String, ByVal FaxFieldName As String, ByVal blpercentage As Boolean) As String
        Dim sFilter As String
        Dim drTemplateFiles As DataRow()
        Try
            sFilter = "ApplicationFileID= '" & ApplicationFileID & "'"
            drTemplateFiles = dstemplateinfo.Tables(1).Select(sFilter)
            ' Percentages are shown scaled, e.g. "0.0525" becomes 5.25. CDbl throws on a
            ' non-numeric value.
            If blpercentage = True Then
                FFValue = CDbl(FFValue) * 100
            End If
            Return "Value: " & FFValue & vbNewLine & "File: " & drTemplateFiles(0)("FileName").ToString & ", PageNo: " & FilePageNo & vbNewLine & "Form Type: " & FaxFormName & vbNewLine & FaxFieldName
        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Passes straight to CommonFnct.FormatComments. The wrapper only adds error logging.
    ''' </summary>
    Private Sub FormatDataFormulaComment(ByVal SheetName As String, ByVal Address As String)
        Try
            CommonFnct.FormatComments(SheetName, Address)
        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fixed pixel sizes and positions are set on load, overriding the designer layout for the
    ''' icon, labels and refresh button.
    ''' </summary>
    Private Sub ucRefreshToolbar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Size = New System.Drawing.Size(26, 26)
        PictureBox1.Location = New System.Drawing.Point(37, 8)
        RadLabel2.Location = New System.Drawing.Point(79, 14)
        RadLabel2.Size = New System.Drawing.Size(31, 18)
        btnRefreshData.Size = New System.Drawing.Size(142, 24)
        btnRefreshData.Location = New System.Drawing.Point(118, 10)
        RadLabel1.Location = New System.Drawing.Point(275, 13)
        RadLabel1.Size = New System.Drawing.Size(472, 18)
    End Sub
    ''' <summary>
    ''' Returns the generated block of a comment: the first line starting with "Value" through the
    ''' end. When asked, it also stores the lines above that block as the user-defined comment for
    ''' CommentLoaction.
    ''' </summary>
    Private Function GetNonUserDefinedComment(ByVal Comment As String, ByVal CommentLoaction As String, ByVal FillUserDefinedCommentRepository As Boolean) As String
        Dim lines As String()
        Dim NonUserDefiniedComment As String
        Dim UserDefinedcmtStartLingNum, filllinebyline As Integer
        Dim separators As Char() = New Char() {ControlChars.Lf, ControlChars.Cr}
        Dim nonUDcmtlines As String()
        Dim UDcmtendlinenum As Integer
        Dim UDcmtlines As String()
        ' Splitting on CR and LF with empty entries removed treats CRLF as a single break and
        ' drops blank lines.
        lines = Comment.Split(separators, StringSplitOptions.RemoveEmptyEntries)
        UserDefinedcmtStartLingNum = -1
        For filllinebyline = 0 To lines.Length - 1 Step 1
            If lines(filllinebyline).StartsWith("Value") Then
                UserDefinedcmtStartLingNum = filllinebyline
                Exit For
            End If
        Next
        ' A "Value" line at index 0 means there is no user text above it. That case falls through
        ' to the Else branch and returns an empty string.
        If UserDefinedcmtStartLingNum > 0 Then
            nonUDcmtlines = New String(lines.Length - (UserDefinedcmtStartLingNum + 1)) {}
            Array.Copy(lines, UserDefinedcmtStartLingNum, nonUDcmtlines, 0, nonUDcmtlines.Length)
            NonUserDefiniedComment = String.Join(Environment.NewLine, nonUDcmtlines)
            If FillUserDefinedCommentRepository = True Then
                UDcmtendlinenum = UserDefinedcmtStartLingNum - 1
                If UDcmtendlinenum >= 0 Then
                    UDcmtlines = New String(UDcmtendlinenum) {}
                    Array.Copy(lines, 0, UDcmtlines, 0, UDcmtlines.Length)
                    Call UserDefinedCommentRepository(CommentLoaction, String.Join(Environment.NewLine, UDcmtlines))
                End If
            End If
        ElseIf UserDefinedcmtStartLingNum = -1 AndAlso FillUserDefinedCommentRepository = True Then
            Call UserDefinedCommentRepository(CommentLoaction, Comment)
            NonUserDefiniedComment = String.Empty
        Else
            NonUserDefiniedComment = String.Empty
        End If
        Return NonUserDefiniedComment
    End Function
    ''' <summary>
    ''' Keeps the first comment stored for a location. Later calls for the same location are
    ''' ignored. It always returns Nothing.
    ''' </summary>
    Private Function UserDefinedCommentRepository(ByVal CommentLocation As String, ByVal Comment As String)
        Try
            If dctUserDefinedComment.ContainsKey(CommentLocation) = False Then
                dctUserDefinedComment.Add(CommentLocation, Comment)
            End If
        Catch ex As Exception
            Call CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            Throw ex
        End Try
        Return Nothing
    End Function
End Class
