' Pushes queued fax-form field amounts into named cells of the active Excel workbook and keeps
' each cell's comment as a running log of those amounts. A field maps to every workbook name that
' contains "LB_FC_" plus its FaxCode plus the suffix held as the dictionary value, and whose text
' splits on "_" into exactly three parts. Four form-level dictionaries are processed in a fixed
' order: add/delete, clear, clear-append, then add-append, so each pass sees cells already changed
' by the earlier ones. Only the first pass edits comments; it takes file names from table 1 of
' dstemplateinfo to build each four-line entry.
Imports AlriDorNew
Imports JaldaTro
Imports Pdf2ImgNET
Imports Add_Ins_Helper
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class FrmView
    Inherits Form

    ''' <summary>
    ''' Exceptions in the add/delete pass are caught once per field, so one bad field does not stop
    ''' the others, and any cell edits made before the failure stay in place.
    ''' </summary>
    Private Sub UpddateDataField1oldCode()

        ' Each entry pairs a form with the suffix added to its fields' name prefix. Checked fields
        ' are added into their cells and unchecked ones are taken back out, and the cell comment
        ' is updated to match.
        For Each dict As KeyValuePair(Of FaxForm, String) In dctAddDeleteData
            Dim faxform As New FaxForm
            faxform = DirectCast(dict.Key, FaxForm)

            For Each field As FaxFormField In faxform.arrobjfields
                ' Example: FaxCode 101 with suffix A gives LB_FC_101A, which splits into the three
                ' parts LB, FC and 101A. An underscore in the code or the suffix would give more
                ' parts, and the length check below would skip the name.
                Dim tmpFieldName = "LB_FC_" & field.FaxCode & dict.Value
                ' An exception anywhere below, such as no matching file row or a form name without
                ' a "|" part, abandons the remaining names for this field and moves on to the next
                ' field.
                Try

                    ' Application.Names covers the active workbook, so every defined name is
                    ' scanned once for each field.
                    For Each fName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                        If fName.Name.Contains(tmpFieldName) Then
                            Dim ar() = fName.Name.ToString().Split("_")
                            If ar.Length = 3 Then
                                If field.checked Then

                                    If Not Globals.ThisAddIn.Application.Range(fName.Name).Value Is Nothing Then
                                        Try

                                            ' The Decimal sum only tests the cell. If the cell
                                            ' holds text that cannot convert to a number it
                                            ' throws, and the catch appends the amount as text
                                            ' instead; for example, N/A with amount 50 becomes
                                            ' N/A50.
                                            Dim tmpDecVal As Decimal = field.amount + Globals.ThisAddIn.Application.Range(fName.Name).Value
                                            Globals.ThisAddIn.Application.Range(fName.Name).Value += field.amount

                                        Catch ex As Exception
                                            Globals.ThisAddIn.Application.Range(fName.Name).Value &= field.amount
                                        End Try
                                    Else

                                        ' An empty cell just receives the amount, with no summing
                                        ' or appending.
                                        Globals.ThisAddIn.Application.Range(fName.Name).Value = field.amount
                                    End If


                                    ' The form name must contain "|"; the part after the first "|"
                                    ' is shown as the form type.
                                    Dim Arrform As String() = faxform.FormName.Split("|")
                                    Dim stmt As String = "ApplicationFileID= '" & field.ApplicationFileID & "'"

                                    ' The filter compares ApplicationFileID as a quoted string,
                                    ' and only the first matching row's FileName is used.
                                    Dim ArrTemp As DataRow() = dstemplateinfo.Tables(1).Select(stmt)
                                    ' Each entry is four lines: value, file and page, form type,
                                    ' then Namerange. The removal branch below relies on this
                                    ' four-line size when it cuts an entry back out of a comment.
                                    Dim tmpcomment As String = "Value: " & field.amount & ControlChars.NewLine & "File: " & ArrTemp(0)("FileName").ToString() & ", PageNo: " & field.FilePageNo & ControlChars.NewLine & "Form Type: " & Arrform(1) & ControlChars.NewLine & field.Namerange
                                    ' AddComment raises an error on a cell that already has a
                                    ' comment, so every rewrite below deletes the old comment
                                    ' before adding the new text.
                                    If Not Globals.ThisAddIn.Application.Range(fName.Name).Comment Is Nothing Then
                                        Dim tmpCiriticalVal2 As Double

                                        tmpCiriticalVal2 = field.amount + 2

                                        Dim tmpComment1 As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Range(fName.Name).Comment
                                        ' RefersTo is reduced to a bare sheet and address, so
                                        ' ='Sheet 1'!$B$4 becomes Sheet 1!B4. That string is
                                        ' passed with the current comment text to
                                        ' GetNonUserDefinedComment.
                                        Dim refers As String = fName.RefersTo.ToString().Replace("=", "").Replace("'", "").Replace("$", "")
                                        Dim fiscomment As String = GetNonUserDefinedComment(tmpComment1.Text, refers, False)
                                        Dim stringcontent As String = tmpComment1.Text

                                        ' An empty result keeps the whole existing comment as it
                                        ' is. The flag line, when FirstLineOfComment returns one,
                                        ' and then the new entry are appended after it.
                                        If (fiscomment = String.Empty) Then
                                            Try
                                                Dim tmpCiriticalVal1 As Double

                                                tmpCiriticalVal1 = field.amount + 2
                                                ' Here the flag is computed from the new entry text
                                                ' alone.
                                                Dim actflg As String = FirstLineOfComment(tmpcomment)
                                                Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()
                                                If actflg <> "" Then
                                                    Globals.ThisAddIn.Application.Range(fName.Name).AddComment(stringcontent & ControlChars.NewLine & actflg & ControlChars.NewLine & tmpcomment)
                                                Else
                                                    Globals.ThisAddIn.Application.Range(fName.Name).AddComment(stringcontent & ControlChars.NewLine & tmpcomment)
                                                End If
                                            Catch
                                                ' If the rebuild fails, the comment is replaced by
                                                ' just the new entry, so earlier entries are lost.
                                                Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()
                                                Globals.ThisAddIn.Application.Range(fName.Name).AddComment(tmpcomment)
                                            End Try

                                        Else
                                            Dim tmpCiriticalVal1 As Double
                                            Try
                                                tmpCiriticalVal1 = field.amount + 2
                                                Dim separators As Char() = {vbLf, vbCr}
                                                ' Splitting on both CR and LF with empty entries
                                                ' removed turns CRLF pairs and lone breaks alike
                                                ' into one token per non-blank line.
                                                Dim tokens As String() = fiscomment.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                                                Dim modval As Integer = CInt(tokens.Length) Mod CInt(2)
                                                If modval = 1 Then
                                                    Dim targetArray As String()
                                                    ' The array has tokens.Length minus one slots and is
                                                    ' filled from the second token onward.
                                                    targetArray = New String(CInt(tokens.Length - 1) - 1) {}
                                                    Array.Copy(tokens, 1, targetArray, 0, targetArray.Length)
                                                    Dim dataModified As String = String.Join(Environment.NewLine, targetArray)

                                                    ' This overload also receives the amount being
                                                    ' added. Its result becomes the new first line,
                                                    ' above the kept entries and the new one.
                                                    Dim aciFlg As String = FirstLineOfComment(dataModified, field.amount)
                                                    Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()
                                                    Globals.ThisAddIn.Application.Range(fName.Name).AddComment(aciFlg & ControlChars.NewLine & dataModified & ControlChars.NewLine & tmpcomment)

                                                Else
                                                    Dim targetArray As String()
                                                    ' With an even count every line is kept before the
                                                    ' flag and the new entry are added.
                                                    targetArray = New String(CInt(tokens.Length) - 1) {}
                                                    Array.Copy(tokens, 0, targetArray, 0, targetArray.Length)
                                                    Dim dataModified As String = String.Join(Environment.NewLine, targetArray)

                                                    Dim aciFlg As String = FirstLineOfComment(dataModified, field.amount)
                                                    Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()
                                                    Globals.ThisAddIn.Application.Range(fName.Name).AddComment(aciFlg & ControlChars.NewLine & dataModified & ControlChars.NewLine & tmpcomment)
                                                End If
                                            Catch ex As Exception
                                                ' On any failure the comment falls back to the new
                                                ' entry alone.
                                                Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()
                                                Globals.ThisAddIn.Application.Range(fName.Name).AddComment(tmpcomment)
                                            End Try
                                        End If

                                    Else

                                        Dim tmpCiriticalVal1 As Double
                                        Try
                                            ' With no comment yet, the cell gets the flag line,
                                            ' when FirstLineOfComment yields one, followed by the
                                            ' new entry.
                                            tmpCiriticalVal1 = field.amount + 2
                                            Dim aciFlg As String = FirstLineOfComment(tmpcomment)
                                            If aciFlg <> "" Then
                                                Globals.ThisAddIn.Application.Range(fName.Name).AddComment(aciFlg & ControlChars.NewLine & tmpcomment)
                                            Else
                                                Globals.ThisAddIn.Application.Range(fName.Name).AddComment(tmpcomment)
                                            End If
                                        Catch
                                            Globals.ThisAddIn.Application.Range(fName.Name).AddComment(tmpcomment)
                                        End Try

                                    End If

                                    ''start comment font adjustment
                                    If Not Globals.ThisAddIn.Application.Range(fName.Name).Comment Is Nothing Then
                                        ' Font, size and colour are reset after every write, so
                                        ' rebuilt comments all look the same.
                                        Dim tempComment As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Range(fName.Name).Comment
                                        With tempComment.Shape.TextFrame.Characters.Font
                                            .Name = "Calibri"
                                            .Size = 11
                                            .Bold = False
                                            .ColorIndex = 0
                                        End With
                                        With tempComment
                                            .Shape.TextFrame.AutoSize = True
                                            ' AutoSize can make a long single-line box very wide.
                                            ' Above 300 points the width is set to 200 and the
                                            ' height is scaled to keep about the same area; for
                                            ' example, 400 by 30 becomes 200 by 60.
                                            If (.Shape.Width > 300) Then
                                                Dim area As Long = CLng(.Shape.Width * .Shape.Height)
                                                .Shape.Width = 200
                                                .Shape.Height = area / 200
                                            End If
                                        End With
                                    End If
                                    ''end comment font adjustment




                                Else

                                    ' For an unchecked field the amount is taken back out of the
                                    ' cell. The Decimal sum again only tests whether the cell
                                    ' converts to a number.
                                    Try
                                        Dim tmpDecVal As Decimal = field.amount + Globals.ThisAddIn.Application.Range(fName.Name).Value
                                        Globals.ThisAddIn.Application.Range(fName.Name).Value -= field.amount

                                    Catch
                                        ' For text cells every occurrence of the amount's digits
                                        ' is removed; for example, N/A50 with amount 50 becomes
                                        ' N/A.
                                        Globals.ThisAddIn.Application.Range(fName.Name).Value = Globals.ThisAddIn.Application.Range(fName.Name).Value.ToString().Replace(field.amount, "")

                                    End Try

                                    Dim Arrform As String() = faxform.FormName.Split("|")
                                    Dim stmt As String = "ApplicationFileID= '" & field.ApplicationFileID & "'"

                                    Dim ArrTemp As DataRow() = dstemplateinfo.Tables(1).Select(stmt)

                                    ' The entry is rebuilt exactly as it was added, so it can be
                                    ' found line for line inside the existing comment.
                                    Dim tmpcomment As String = "Value: " & field.amount & ControlChars.NewLine & "File: " & ArrTemp(0)("FileName").ToString() & ", PageNo: " & field.FilePageNo & ControlChars.NewLine & "Form Type: " & Arrform(1) & ControlChars.NewLine & field.Namerange

                                    If Not Globals.ThisAddIn.Application.Range(fName.Name).Comment Is Nothing Then
                                        Dim tmpCiriticalVal2 As Double
                                        Try
                                            tmpCiriticalVal2 = field.amount + 2

                                            Dim separators As Char() = {vbLf, vbCr}
                                            Dim tempComment As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Range(fName.Name).Comment
                                            Dim refers As String = fName.RefersTo.ToString().Replace("=", "").Replace("'", "").Replace("$", "")

                                            ' Here the call passes True instead of False. When it
                                            ' returns text, that text is what gets edited;
                                            ' otherwise the full comment text is used.
                                            Dim fiscomment As String = GetNonUserDefinedComment(tempComment.Text, refers, True)

                                            Dim stringcontent As String

                                            If fiscomment <> String.Empty Then
                                                stringcontent = fiscomment
                                            Else
                                                stringcontent = tempComment.Text
                                            End If

                                            Dim tokens As String() = stringcontent.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                                            Dim modval As Integer = CInt(tokens.Length) Mod CInt(2)

                                            ' As in the add pass, an odd line count means a header
                                            ' line comes first, and it is skipped before
                                            ' searching.
                                            If modval = 1 Then
                                                Dim targetArray As String()
                                                targetArray = New String(CInt(tokens.Length - 1) - 1) {}
                                                Array.Copy(tokens, 1, targetArray, 0, targetArray.Length)
                                                Dim dataModified As String = String.Join(Environment.NewLine, targetArray)

                                                ' The result is used as the index of the first line
                                                ' of the matching four-line entry within the kept
                                                ' lines.
                                                Dim indexval As Integer = ReplaceCommentStartIndex(String.Join(Environment.NewLine, targetArray), tmpcomment)


                                                Dim arrData1 As String = Nothing
                                                Dim arrData2 As String = Nothing
                                                ' Splitting the CRLF-joined text again gives back
                                                ' the same lines as targetArray.
                                                Dim ParseLine As String() = dataModified.Split(separators, StringSplitOptions.RemoveEmptyEntries)

                                                ' Index 0 means the entry is at the top, so the
                                                ' lines from the fifth onward remain. With fewer
                                                ' than four lines, Join throws and the catch deletes
                                                ' the comment.
                                                If indexval = 0 Then
                                                    arrData1 = String.Join(Environment.NewLine, ParseLine, 4, ParseLine.Length - 4)

                                                    Dim acistr As String = FirstLineOfComment(arrData1)

                                                    If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then

                                                        If acistr <> "" Then
                                                            arrData1 = acistr & ControlChars.NewLine & arrData1
                                                        End If
                                                    End If



                                                Else

                                                    If ((indexval + 4) = ParseLine.Length) Then
                                                        arrData1 = String.Join(Environment.NewLine, ParseLine, 0, indexval)
                                                        Dim acistr As String = FirstLineOfComment(arrData1)

                                                        If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then

                                                            If acistr <> "" Then
                                                                arrData1 = acistr & ControlChars.NewLine & arrData1
                                                            End If
                                                        End If
                                                    Else
                                                        arrData1 = String.Join(Environment.NewLine, ParseLine, 0, indexval)
                                                        arrData2 = String.Join(Environment.NewLine, ParseLine, indexval + 4, ParseLine.Length - (indexval + 4))

                                                        ' The flag is worked out from both remaining parts
                                                        ' together and placed on top.
                                                        Dim acistr As String = FirstLineOfComment(arrData1 & ControlChars.NewLine & arrData2)

                                                        If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then

                                                            If acistr <> "" Then
                                                                arrData1 = acistr & ControlChars.NewLine & arrData1 & ControlChars.NewLine & arrData2
                                                            Else
                                                                arrData1 = arrData1 & ControlChars.NewLine & arrData2
                                                            End If
                                                        End If


                                                    End If

                                                End If

                                                ' The old comment is always removed, and a new one
                                                ' is added only when some text is left. Taking out
                                                ' the sole entry therefore leaves the cell with no
                                                ' comment.
                                                Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()

                                                If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then
                                                    Globals.ThisAddIn.Application.Range(fName.Name).AddComment(arrData1)
                                                End If

                                            Else

                                                Dim targetArray As String()
                                                ' With an even count all lines are searched, with no
                                                ' header skipped, and the same three cut cases
                                                ' follow.
                                                targetArray = New String(CInt(tokens.Length) - 1) {}
                                                Array.Copy(tokens, 0, targetArray, 0, targetArray.Length)
                                                Dim dataModified As String = String.Join(Environment.NewLine, targetArray)

                                                Dim indexval As Integer = ReplaceCommentStartIndex(String.Join(Environment.NewLine, targetArray), tmpcomment)


                                                Dim arrData1 As String = Nothing
                                                Dim arrData2 As String = Nothing
                                                Dim ParseLine As String() = dataModified.Split(separators, StringSplitOptions.RemoveEmptyEntries)

                                                If indexval = 0 Then
                                                    arrData1 = String.Join(Environment.NewLine, ParseLine, 4, ParseLine.Length - 4)

                                                    Dim acistr As String = FirstLineOfComment(arrData1)

                                                    If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then

                                                        If acistr <> "" Then
                                                            arrData1 = acistr & ControlChars.NewLine & arrData1
                                                        End If
                                                    End If

                                                Else

                                                    ' The last-entry and middle-entry cuts work the same
                                                    ' way as in the odd branch above.
                                                    If ((indexval + 4) = ParseLine.Length) Then
                                                        arrData1 = String.Join(Environment.NewLine, ParseLine, 0, indexval)
                                                        Dim acistr As String = FirstLineOfComment(arrData1)

                                                        If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then

                                                            If acistr <> "" Then
                                                                arrData1 = acistr & ControlChars.NewLine & arrData1
                                                            End If
                                                        End If

                                                    Else
                                                        arrData1 = String.Join(Environment.NewLine, ParseLine, 0, indexval)
                                                        arrData2 = String.Join(Environment.NewLine, ParseLine, indexval + 4, ParseLine.Length - (indexval + 4))

                                                        Dim acistr As String = FirstLineOfComment(arrData1 & ControlChars.NewLine & arrData2)

                                                        If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then

                                                            If acistr <> "" Then
                                                                arrData1 = acistr & ControlChars.NewLine & arrData1 & ControlChars.NewLine & arrData2
                                                            Else
                                                                arrData1 = arrData1 & ControlChars.NewLine & arrData2

                                                            End If
                                                        End If


                                                    End If

                                                End If

                                                Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()

                                                ' As above, the comment is rewritten only when text
                                                ' remains after the cut.
                                                If Not arrData1 Is Nothing AndAlso arrData1 <> "" Then
                                                    Globals.ThisAddIn.Application.Range(fName.Name).AddComment(arrData1)
                                                End If

                                            End If

                                        Catch

                                            ' Any failure while cutting the entry out, including a
                                            ' negative Join count, removes the whole comment.
                                            Globals.ThisAddIn.Application.Range(fName.Name).Comment.Delete()
                                        End Try

                                    End If
                                    ' The same font reset and width cap as in the add branch are
                                    ' applied to whatever comment remains.
                                    If Not Globals.ThisAddIn.Application.Range(fName.Name).Comment Is Nothing Then

                                        Dim tempComment As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Range(fName.Name).Comment

                                        With tempComment.Shape.TextFrame.Characters.Font
                                            .Name = "Calibri"
                                            .Size = 11
                                            .Bold = False
                                            .ColorIndex = 0
                                        End With
                                        With tempComment
                                            .Shape.TextFrame.AutoSize = True
                                            If (.Shape.Width > 300) Then
                                                Dim area As Long = CLng(.Shape.Width * .Shape.Height)
                                                .Shape.Width = 200
                                                .Shape.Height = area / 200

                                            End If
                                        End With
                                    End If

                                    '' end comment font adjustment



                                End If


                            End If
                        End If
                    Next

                Catch ex As Exception

                End Try

            Next
        Next


        ' Clear pass: each matching cell loses the field's amount whether or not the field is
        ' checked. Comments are left untouched.
        For Each cdict As KeyValuePair(Of FaxForm, String) In dctClearData

            Dim cfaxform As New FaxForm
            cfaxform = DirectCast(cdict.Key, FaxForm)
            For Each tmpfield As FaxFormField In cfaxform.arrobjfields

                Dim tmpcFieldName = "LB_FC_" & tmpfield.FaxCode & cdict.Value
                For Each cFName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                    If cFName.Name.Contains(tmpcFieldName) Then
                        Dim carr() = cFName.Name.ToString().Split("_")
                        If carr.Length = 3 Then
                            Try

                                ' Converting to Integer tests that the cell is numeric. Text cells
                                ' fall to the catch, which strips the amount's digits from them.
                                Dim tmpIntVal As Integer = Globals.ThisAddIn.Application.Range(cFName.Name).Value
                                Globals.ThisAddIn.Application.Range(cFName.Name).Value -= tmpfield.amount
                            Catch
                                Globals.ThisAddIn.Application.Range(cFName.Name).Value = Globals.ThisAddIn.Application.Range(cFName.Name).Value.ToString().Replace(tmpfield.amount, "")
                            End Try
                        End If
                    End If

                Next


            Next

        Next


        ' Clear-append pass: checked fields blank their cells, and unchecked fields leave them
        ' unchanged.
        For Each cldict As KeyValuePair(Of FaxForm, String) In dctClearAppendData

            Dim cfaxform As New FaxForm
            cfaxform = DirectCast(cldict.Key, FaxForm)
            For Each tmpfield As FaxFormField In cfaxform.arrobjfields

                Dim tmpcFieldName = "LB_FC_" & tmpfield.FaxCode & cldict.Value
                If tmpfield.checked Then
                    Try


                        For Each cFName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                            If cFName.Name.Contains(tmpcFieldName) Then
                                Dim carr() = cFName.Name.ToString().Split("_")
                                If carr.Length = 3 Then
                                    ' Assigning an empty string clears the value but does not
                                    ' remove the cell's comment.
                                    Globals.ThisAddIn.Application.Range(cFName.Name).Value = ""

                                End If

                            End If

                        Next


                    Catch ex As Exception


                    End Try
                Else

                    Try

                    Catch ex As Exception

                    End Try


                End If



            Next

        Next


        ' The add-append pass runs last. A cell blanked by the clear-append pass and matched again
        ' here ends up holding only what this pass writes.
        For Each addict As KeyValuePair(Of FaxForm, String) In dctAddAppendData

            Dim addFaxform As New FaxForm
            addFaxform = DirectCast(addict.Key, FaxForm)

            For Each tmpfield As FaxFormField In addFaxform.arrobjfields

                Dim temptmpFieldName = "LB_FC_" & tmpfield.FaxCode & addict.Value

                Try
                    For Each addFName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                        If addFName.Name.Contains(temptmpFieldName) Then
                            Dim ar() = addFName.Name.ToString().Split("_")

                            If ar.Length = 3 Then
                                If tmpfield.checked Then
                                    ' Checked fields add or append as in the first pass, using an
                                    ' Integer conversion as the numeric test. No comment is
                                    ' written in this pass.
                                    If Not Globals.ThisAddIn.Application.Range(addFName.Name).Value Is Nothing Then
                                        Try
                                            Dim tmpIntVal As Integer = tmpfield.amount + Globals.ThisAddIn.Application.Range(addFName.Name).Value
                                            Globals.ThisAddIn.Application.Range(addFName.Name).Value += tmpfield.amount

                                        Catch ex As Exception
                                            Globals.ThisAddIn.Application.Range(addFName.Name).Value &= tmpfield.amount
                                        End Try
                                    Else

                                        Globals.ThisAddIn.Application.Range(addFName.Name).Value = tmpfield.amount
                                    End If
                                Else

                                    ' Unchecked fields blank the cell instead of subtracting their
                                    ' amount.
                                    Globals.ThisAddIn.Application.Range(addFName.Name).Value = ""


                                End If
                            End If
                        End If
                    Next

                Catch ex As Exception

                End Try


            Next
        Next

    End Sub

End Class
