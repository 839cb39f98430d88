Imports System.IO
Imports Xunit
Imports XL = Microsoft.Office.Interop.Excel

''' <summary>
''' Job 4, Validate: the ribbon's Validate button checks the template's LB fields and shows frmMessage: a cell that
''' holds two fields is not valid, a template of single fields is. Its Generate Sample saves a copy with each field
''' replaced by 10 as SampleFileFolder/SampleFile at the root of Excel's drive and opens it.
''' </summary>
<Collection("Jobs")>
Public Class ValidateTests

    Private ReadOnly f As JobsFixture

    Public Sub New(fixture As JobsFixture)
        f = fixture
    End Sub

    ''' <summary>
    ''' Clicks Validate and, on the first frmMessage, records its text and presses the given button:
    ''' Button2 just closes it, while Button1 is Generate Sample. It returns Nothing if frmMessage
    ''' never appears.
    ''' </summary>
    Private Function Validate(Optional button As String = "Button2") As String
        Dim shown As String = Nothing
        f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("Validate")),
                   Sub(form, messages)
                       If form.Name = "frmMessage" AndAlso f.Once(form) Then
                           shown = JobsFixture.Find(Of Label)(form, "lblMessage").Text
                           JobsFixture.Press(form, button)
                       End If
                   End Sub)
        Return shown
    End Function

    <Fact>
    Public Sub ValidateListsACellOfTwoFieldsAndPassesSingleFields()
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.OpenBook()
                Assert.Empty(f.Login("admin@demo.example", "Admin#2015"))
                Dim sheet As XL.Worksheet = book.ActiveSheet
                sheet.Range("B2").Value = "LB(""W2.001.CY"")"
                ' B3 holds two fields in one cell, which Validate must reject.
                sheet.Range("B3").Value = "LB(""W2.001.CY"")+LB(""W2.002.CY"")"
                Assert.Equal("Data is not valid. Please Correct.", Validate())
                sheet.Range("B3").Value = "LB(""W2.002.CY"")"
                Assert.StartsWith("Data is Valid.", Validate())
                book.Close(False)
            End Sub)
    End Sub

    <Fact>
    Public Sub GenerateSampleSavesACopyWithTheFieldsReplacedAndOpensIt()
        ' The sample path is built at the root of the drive the test binaries run from.
        Dim sample = Path.Combine(Path.GetPathRoot(AppDomain.CurrentDomain.BaseDirectory), "SampleFileFolder", "SampleFile.xlsx")
        f.Run(
            Sub()
                f.Logout()
                Dim book = f.OpenBook()
                Dim original = book.FullName
                Assert.Empty(f.Login("admin@demo.example", "Admin#2015"))
                Dim sheet As XL.Worksheet = book.ActiveSheet
                sheet.Range("B2").Value = "LB(""W2.001.CY"")"
                sheet.Range("B3").Formula = "=LB(""W2.002.CY"")*2"
                ' A folder where the copy goes: the copy can't be saved, so the error is shown and alerts are on again.
                Directory.CreateDirectory(sample)
                Dim shown = f.PlayUser(Sub() f.Host.Click(f.Host.RibbonControl("Validate")),
                                       Sub(form, messages)
                                           ' Button1 starts Generate Sample, which hits the
                                           ' directory created at the sample's own path.
                                           If form.Name = "frmMessage" AndAlso f.Once(form) Then JobsFixture.Press(form, "Button1")
                                       End Sub)
                ' The save error must be the only message shown.
                Assert.Single(shown)
                Assert.True(f.Host.ExcelApplication.DisplayAlerts)
                ' With the folder gone, the second Generate Sample can write the file.
                Directory.Delete(sample, True)
                Assert.StartsWith("Data is Valid.", Validate("Button1"))
                Dim opened = f.Host.ExcelApplication.ActiveWorkbook
                Assert.Equal(sample, opened.FullName)
                ' While the sample is open, only Validate stays enabled besides Logout.
                Assert.Equal("Validate", f.EnabledButtons().Replace("Logout,", ""))
                Dim copy As XL.Worksheet = opened.Worksheets("Sheet1")
                Assert.Equal("10", copy.Range("B2").Formula)
                ' Each field is replaced by 10 inside the formula as well, so =LB("W2.002.CY")*2
                ' becomes =10*2.
                Assert.Equal("=10*2", copy.Range("B3").Formula)
                For Each open As XL.Workbook In f.Host.ExcelApplication.Workbooks
                    open.Close(False)
                Next
                ' A separate Excel reads the original from disk, checking that generating the
                ' sample changed neither its formulas nor its custom properties.
                Dim maker As New XL.Application()
                Dim kept = maker.Workbooks.Open(original)
                Assert.Equal("=LB(""W2.002.CY"")*2", kept.Worksheets("Sheet1").Range("B3").Formula)
                Assert.DoesNotContain("SampleGeneration", CType(kept.CustomDocumentProperties, IEnumerable).Cast(Of Object)().Select(Function(p) CStr(p.Name)))
                kept.Close(False)
                ' The sample and its folder at the drive root are removed so later runs start
                ' without them.
                File.Delete(sample)
                Directory.Delete(Path.GetDirectoryName(sample))
            End Sub)
    End Sub

End Class
