' Shows a two-button message dialog for the add-in and acts on the first button according to how
' the dialog was built. The string and Range constructors leave blFlag False, so that button
' selects the cell or named range to correct. The three-argument constructor sets blFlag True, so
' that button builds a sample copy of the active workbook in which literal text inside formulas
' becomes 10. The sample workflow marks the workbook with a custom property, saves it under a new
' path, rewrites formulas, and then reopens and unmarks the original.
Option Explicit On
Imports Microsoft.Office.Interop.Excel
Public Class frmMessage
  Private formResult As String
  Private strErrorRange As String
  Private strRange As Microsoft.Office.Interop.Excel.Range
  Public blFlag As Boolean
  Dim CommonFnct As New CommonFunction
  ''' <summary>
  ''' Layout depends on the message: the exact "Data is not valid. Please Correct." text gets a
  ''' 265-wide form, and any other text gets a 404-wide form.
  ''' </summary>
  Public Sub New(ByVal strMessage As String, ByVal strRange As String, ByVal strDisplay As String, ByVal strDisplay1 As String)
    InitializeComponent()
    lblMessage.Text = strMessage
    If strMessage = "Data is not valid. Please Correct." Then
      lblMessage.Left = 35
      Me.Width = 265
      Button1.Left = 29
      Button2.Left = 142

    Else
      Me.Width = 404
      lblMessage.Left = 8
      Button1.Left = 68
      Button2.Left = 188
    End If

    strErrorRange = strRange
    ' Here strRange is the String parameter, which hides the field of the same name, so the Range
    ' field stays at its default Nothing.
    strRange = Nothing
    Button1.Text = strDisplay
    Button2.Text = strDisplay1
    blFlag = False
  End Sub
  Public Sub New(ByVal strMessage As String, ByVal strRange1 As Microsoft.Office.Interop.Excel.Range, ByVal strDisplay As String, ByVal strDisplay1 As String)
    InitializeComponent()
    lblMessage.Text = strMessage
    If strMessage = "Data is not valid. Please Correct." Then
      lblMessage.Left = 35
      Me.Width = 265
      Button1.Left = 29
      Button2.Left = 142
    Else
      Me.Width = 404
      lblMessage.Left = 8
      Button1.Left = 68
      Button2.Left = 188
    End If

    strErrorRange = Nothing
    strRange = strRange1
  
    Button1.Text = strDisplay
    Button2.Text = strDisplay1
    blFlag = False
  End Sub


  Public Sub New(ByVal strMessage As String, ByVal strDisplay As String, ByVal strDisplay1 As String)
    InitializeComponent()
    lblMessage.Text = strMessage
    Button1.Text = strDisplay
    Button2.Text = strDisplay1
    ' No range is stored, so Button1 runs the sample generation instead of Goto.
    blFlag = True


  End Sub

  ''' <summary>
  ''' Returns "some result" only after Button1 has been clicked; otherwise it returns Nothing.
  ''' </summary>
  Public Function Result() As String
    Return formResult
  End Function

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    formResult = "some result"
    If blFlag = True Then
      GeneratingSampleOutPutFile()
    Else
      ' A string address takes priority; the Range is used only when no string was given.
      If strErrorRange IsNot Nothing Then
        Globals.ThisAddIn.Application.Goto("" & strErrorRange & "")
      Else
        Globals.ThisAddIn.Application.Goto(strRange)
      End If
    End If
    ' The form is hidden rather than closed, so the caller can still read Result afterwards.
    Me.Hide()
  End Sub
  Private Sub GeneratingSampleOutPutFile()
    ' The property is added before the first Save, so both the original file and the sample copy
    ' carry the marker until it is deleted later.
    AddSampleGenarationCustomProperty()
    Try
      ' Alerts are off so that Save, SaveAs and Close run without prompts.
      Globals.ThisAddIn.Application.DisplayAlerts = False
      Globals.ThisAddIn.Application.ActiveWorkbook.Save()
      Dim strpath As String = Globals.ThisAddIn.Application.ActiveWorkbook.FullName
      Dim strExtension As String = IO.Path.GetExtension(Globals.ThisAddIn.Application.ActiveWorkbook.Name)
      Dim destinationFolder As String = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
      If Not IO.Directory.Exists(IO.Path.GetPathRoot(Globals.ThisAddIn.Application.Path) & "SampleFileFolder") Then
        IO.Directory.CreateDirectory(IO.Path.GetPathRoot(Globals.ThisAddIn.Application.Path) & "SampleFileFolder")
      End If
      ' For an Excel path on drive C: and a workbook named Loan.xlsx, this gives
      ' C:\SampleFileFolder\SampleFile.xlsx.
      destinationFolder = IO.Path.Combine(IO.Path.GetPathRoot(Globals.ThisAddIn.Application.Path), "SampleFileFolder", "SampleFile" + strExtension)
      Dim file As New System.IO.FileInfo(destinationFolder)
      If file.Exists Then
        Try
          file.Delete()
        Catch
          ' A failed delete only shows this message; SaveAs still runs next.
          MsgBox("Sample File is open Please Close it")
        End Try
      Else
      End If

      ' After SaveAs, the active workbook is the copy, so the rewrites and the save below touch
      ' only the sample.
      Globals.ThisAddIn.Application.ActiveWorkbook.SaveAs(destinationFolder)
      GenerateSampleOutput()
      Globals.ThisAddIn.Application.ActiveWorkbook.Save()
      Globals.ThisAddIn.Application.ActiveWorkbook.Close()


      ' The original is reopened so its marker property can be removed and saved again before the
      ' sample is shown.
      Globals.ThisAddIn.Application.Workbooks.Open(strpath)
      DeleteSampleGenarationCustomProperty()
      Globals.ThisAddIn.Application.ActiveWorkbook.Save()
      Globals.ThisAddIn.Application.Workbooks.Open(destinationFolder)
      Globals.ThisAddIn.Application.DisplayAlerts = True
    Catch ex As Exception
      CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
      MsgBox(ex.Message.ToString())
      Globals.ThisAddIn.Application.DisplayAlerts = True
      ' This acts on whichever workbook is active when the error occurs, which may be the original
      ' or the copy.
      DeleteSampleGenarationCustomProperty()
      Globals.ThisAddIn.Application.ActiveWorkbook.Save()
    End Try

  End Sub
  Private Sub AddSampleGenarationCustomProperty()
    Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties.add("SampleGeneration", False, Microsoft.Office.Core.MsoDocProperties.msoPropertyTypeNumber, 99)
  End Sub
  Private Sub DeleteSampleGenarationCustomProperty()
    Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties("SampleGeneration").delete()
  End Sub
  Private Sub GenerateSampleOutput()
    For Each objSheet In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets
      Dim rangeNames As Microsoft.Office.Interop.Excel.Range = objSheet.UsedRange
      ' Rows and columns are counted from the used range's top-left cell, not from A1.
      If (objSheet.name <> "RepeatableGroupSheet") Then
        For row As Integer = 1 To rangeNames.Rows.Count
          For col As Integer = 1 To rangeNames.Columns.Count

            Dim cell As Object = CType(rangeNames.Cells(row, col), Microsoft.Office.Interop.Excel.Range)
            If (cell.Formula IsNot Nothing AndAlso cell.Formula <> "") Then
              If (cell.Formula.ToString().StartsWith("=")) Then
                Dim formulas As String() = Isformula(cell.Formula.ToString())
                If (formulas IsNot Nothing) Then
                  For index = 0 To formulas.Length - 1
                    If (formulas(index) IsNot Nothing) Then
                      ' Each LB("text") occurrence is replaced with 10, for example
                      ' =IF(A1="x",1,2) becomes =IF(A1=10,1,2).
                      cell.Formula = cell.Formula.ToString().Replace(formulas(index), 10)
                    End If
                  Next
                End If
              ElseIf (cell.Formula.ToString().StartsWith("LB(")) Then
                ' Text starting with LB( gets a leading "=" so the parser accepts it; the
                ' replacements are then applied to the cell text without the "=".
                Dim formulas As String() = Isformula("=" + cell.Formula.ToString())
                If (formulas IsNot Nothing) Then
                  For index = 0 To formulas.Length - 1
                    If (formulas(index) IsNot Nothing) Then
                      cell.Formula = cell.Formula.ToString().Replace(formulas(index), 10)
                    End If
                  Next
                End If

              End If
            End If
          Next
        Next
      End If
    Next

  End Sub
  ''' <summary>
  ''' Returns each text-literal token as LB("value"), skipping "&lt;&gt;". It returns Nothing when
  ''' the formula does not start with "=" or when parsing throws.
  ''' </summary>
  Private Function Isformula(ByVal strFormula As String) As String()
    Try
      Dim strarray(0) As String
      If (strFormula.StartsWith("=")) Then
        Dim udf As New ExcelFormulaParser.ExcelFormula(strFormula)
        Dim [function] As String = Nothing
        Dim tokens1 As New System.Collections.Generic.List(Of ExcelFormulaParser.ExcelFormulaToken)(udf)
        For i = 0 To (tokens1.Count) - 1
          If (tokens1(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Start) Then
            [function] = tokens1(i).Value
          ElseIf (tokens1(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Stop) Then
          ElseIf (tokens1(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Text) Then
            If (tokens1(i).Value <> "<>") Then
              strarray(strarray.Length - 1) = "LB(" + ControlChars.Quote + tokens1(i).Value + ControlChars.Quote + ")"
              ' The array always keeps one empty slot at the end for the next literal.
              ReDim Preserve strarray(strarray.Length)
            End If
          ElseIf (tokens1(i).Subtype = ExcelFormulaParser.ExcelFormulaTokenSubtype.Logical) Then
            [function] = Nothing
          End If
        Next
        ' Drops the spare trailing slot. With three literals the length goes from 4 to 3; with
        ' none, the single Nothing entry is left for callers to skip.
        If (strarray.Length <> 1) Then
          ReDim Preserve strarray(strarray.Length - 2)
        End If
        Return strarray
      End If
    Catch ex As Exception
      CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
      MsgBox(ex.Message.ToString())
    End Try
  End Function
  Public Sub goToErrorRange(ByVal StrName As String)
    Globals.ThisAddIn.Application.Goto("" & StrName & "")
  End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    ' Closing without setting formResult leaves Result returning Nothing.
    Me.Close()
  End Sub
End Class
