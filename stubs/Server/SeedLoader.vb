' Part of the SOAP stand-in server (stubs/Server): reads seed.xml, the data the server starts with, and draws
' the page images. An object element is named after its PVPLibrary class and sets that class's fields (or
' properties) by name in its attributes; a child element named after an array field holds the array's items,
' which take slots 1 and on as the library's arrays do. A DataSet element holds tables of typed columns and rows.
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq

Public Class SeedLoader
    Private Const Members As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' The engagements of the seed file, in file order.
    ''' </summary>
    Public ReadOnly Engagements As New List(Of PVPLibrary.Engagement)
    ''' <summary>
    ''' The data sets of the seed file, by name and engagement ("Proforma|1001"); a data set seeded
    ''' without an engagement is keyed by its name alone.
    ''' </summary>
    Public ReadOnly DataSets As New Dictionary(Of String, DataSet)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal strSeedFile As String)
        Dim objSeed As XElement = XElement.Load(strSeedFile)
        For Each objElement As XElement In objSeed.Elements("Engagement")
            Engagements.Add(DirectCast(CreateObject(objElement), PVPLibrary.Engagement))
        Next
        For Each objElement As XElement In objSeed.Elements("DataSet")
            Dim strKey As String = objElement.@name
            If Not objElement.@engagement Is Nothing Then strKey = strKey & "|" & objElement.@engagement
            DataSets(strKey) = CreateDataSet(objElement)
        Next
    End Sub

    ''' <summary>
    ''' Builds the object through its fullest constructor with empty arguments, so the arrays and
    ''' defaults that constructor sets are there, and then sets what the element names.
    ''' </summary>
    Private Function CreateObject(ByVal objElement As XElement) As Object
        Dim objType As Type = GetType(PVPLibrary.Engagement).Assembly.GetType("PVPLibrary." & objElement.Name.LocalName, True)
        Dim objCtor As ConstructorInfo = objType.GetConstructors().OrderByDescending(Function(c) c.GetParameters().Length).First()
        Dim obj As Object = objCtor.Invoke(objCtor.GetParameters().Select(Function(p) EmptyValue(p.ParameterType)).ToArray())
        For Each objAttr As XAttribute In objElement.Attributes()
            SetMember(obj, objAttr.Name.LocalName, Function(t) ConvertText(objAttr.Value, t))
        Next
        For Each objChild As XElement In objElement.Elements()
            SetMember(obj, objChild.Name.LocalName, Function(t)
                                                        Dim arrItems As Array = Array.CreateInstance(t.GetElementType(), objChild.Elements().Count() + 1)
                                                        Dim i As Integer = 1
                                                        For Each objItem As XElement In objChild.Elements()
                                                            arrItems.SetValue(CreateObject(objItem), i)
                                                            i += 1
                                                        Next
                                                        Return arrItems
                                                    End Function)
        Next
        Return obj
    End Function

    Private Sub SetMember(ByVal obj As Object, ByVal strName As String, ByVal objValueOf As Func(Of Type, Object))
        Dim objType As Type = obj.GetType()
        Do While Not objType Is Nothing
            Dim objField As FieldInfo = objType.GetField(strName, Members Or BindingFlags.DeclaredOnly)
            If Not objField Is Nothing Then
                objField.SetValue(obj, objValueOf(objField.FieldType))
                Return
            End If
            objType = objType.BaseType
        Loop
        Dim objProperty As PropertyInfo = obj.GetType().GetProperty(strName, Members)
        If objProperty Is Nothing OrElse Not objProperty.CanWrite Then
            Throw New InvalidDataException("seed.xml: " & obj.GetType().Name & " has no field or settable property " & strName & ".")
        End If
        objProperty.SetValue(obj, objValueOf(objProperty.PropertyType), Nothing)
    End Sub

    Private Function ConvertText(ByVal strText As String, ByVal objType As Type) As Object
        If objType.IsEnum Then Return [Enum].Parse(objType, strText, True)
        Return Convert.ChangeType(strText, objType, CultureInfo.InvariantCulture)
    End Function

    Public Shared Function EmptyValue(ByVal objType As Type) As Object
        If objType Is GetType(String) Then Return ""
        If objType.IsValueType Then Return Activator.CreateInstance(objType)
        Return Nothing
    End Function

    Private Function CreateDataSet(ByVal objElement As XElement) As DataSet
        Dim ds As New DataSet(objElement.@name)
        For Each objTable As XElement In objElement.Elements("Table")
            Dim dt As DataTable = ds.Tables.Add(objTable.@name)
            For Each objColumn As XElement In objTable.Elements("Column")
                dt.Columns.Add(objColumn.@name, Type.GetType("System." & If(objColumn.@type, "String"), True))
            Next
            For Each objRow As XElement In objTable.Elements("Row")
                Dim dr As DataRow = dt.NewRow()
                For Each objAttr As XAttribute In objRow.Attributes()
                    dr(objAttr.Name.LocalName) = ConvertText(objAttr.Value, dt.Columns(objAttr.Name.LocalName).DataType)
                Next
                dt.Rows.Add(dr)
            Next
        Next
        ds.AcceptChanges()
        Return ds
    End Function

    ''' <summary>
    ''' A plain white PNG of the page's size: its name at the top and each reference's value in a box at
    ''' the reference's place on the page.
    ''' </summary>
    Public Shared Function DrawPage(ByVal objEngagement As PVPLibrary.Engagement, ByVal objPage As PVPLibrary.RENVIVANPage) As Byte()
        Using objBitmap As New Bitmap(If(objPage.Width > 0, objPage.Width, 850), If(objPage.Height > 0, objPage.Height, 1100))
            Using g As Graphics = Graphics.FromImage(objBitmap), objTitle As New Font(FontFamily.GenericSansSerif, 18), objText As New Font(FontFamily.GenericSansSerif, 11)
                g.Clear(Color.White)
                g.DrawString(objPage.PageName, objTitle, Brushes.Black, 40, 30)
                g.DrawString("Engagement " & objEngagement.ID & " - " & objEngagement.ClientName & " - page " & objPage.ID, objText, Brushes.DimGray, 40, 70)
                If Not objPage.arrRENVIVANReference Is Nothing Then
                    For Each objRef As PVPLibrary.RENVIVANReference In objPage.arrRENVIVANReference
                        If Not objRef Is Nothing Then
                            g.DrawRectangle(Pens.SteelBlue, objRef.Left, objRef.Top, objRef.Right - objRef.Left, objRef.Bottom - objRef.Top)
                            g.DrawString(objRef.Value, objText, Brushes.Black, objRef.Left + 3, objRef.Top + 3)
                        End If
                    Next
                End If
            End Using
            Using objStream As New MemoryStream()
                objBitmap.Save(objStream, ImageFormat.Png)
                Return objStream.ToArray()
            End Using
        End Using
    End Function
End Class
