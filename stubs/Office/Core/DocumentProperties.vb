' Stand-in for Office's shared library (Microsoft.Office.Core): the custom document properties of a workbook and
' the enumerations the add-in uses. Office can't be had here; the properties live in the ClosedXML workbook, so they
' are saved in and read from the .xlsx.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Core

    Public Enum MsoDocProperties
        msoPropertyTypeNumber = 1
        msoPropertyTypeBoolean = 2
        msoPropertyTypeDate = 3
        msoPropertyTypeString = 4
        msoPropertyTypeFloat = 5
    End Enum

    Public Enum MsoCTPDockPosition
        msoCTPDockPositionLeft = 0
        msoCTPDockPositionTop = 1
        msoCTPDockPositionRight = 2
        msoCTPDockPositionBottom = 3
        msoCTPDockPositionFloating = 4
    End Enum

    Public Enum MsoCTPDockPositionRestrict
        msoCTPDockPositionRestrictNone = 0
        msoCTPDockPositionRestrictNoChange = 1
        msoCTPDockPositionRestrictNoHorizontal = 2
        msoCTPDockPositionRestrictNoVertical = 3
    End Enum

    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum

    ''' <summary>The custom properties of a workbook.</summary>
    Public Class DocumentProperties
        Implements IEnumerable

        Private ReadOnly _x As XLWorkbook

        Friend Sub New(x As XLWorkbook)
            _x = x
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _x.CustomProperties.Count()
            End Get
        End Property

        ''' <summary>A property by name or 1-based index; a missing one fails, as in Office.</summary>
        Default Public ReadOnly Property Item(Index As Object) As DocumentProperty
            Get
                If TypeOf Index Is String Then
                    Dim found = _x.CustomProperties.FirstOrDefault(Function(p) String.Equals(p.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If found IsNot Nothing Then Return New DocumentProperty(_x, found.Name)
                Else
                    Dim i = CInt(Index)
                    If i >= 1 AndAlso i <= Count Then Return New DocumentProperty(_x, _x.CustomProperties.ElementAt(i - 1).Name)
                End If
                Throw New ArgumentException("Invalid procedure call or argument: no document property '" & Convert.ToString(Index) & "'.")
            End Get
        End Property

        ''' <summary>Adds a property of the given type; one of that name already there fails, as in Office.</summary>
        Public Function Add(Name As String, LinkToContent As Boolean, Optional Type As Object = Nothing, Optional Value As Object = Nothing,
                            Optional LinkSource As Object = Nothing) As DocumentProperty
            ' The LinkToContent and LinkSource arguments are ignored here, so a property always
            ' holds only the Value given. In Office, a property with LinkToContent True takes its
            ' value from the content that LinkSource names.
            If _x.CustomProperties.Any(Function(p) String.Equals(p.Name, Name, StringComparison.OrdinalIgnoreCase)) Then
                Throw New ArgumentException("Invalid procedure call or argument: the document property '" & Name & "' exists.")
            End If
            _x.CustomProperties.Add(Name, DocumentProperty.Typed(Value, If(Type Is Nothing, MsoDocProperties.msoPropertyTypeString, CType(Type, MsoDocProperties))))
            Return New DocumentProperty(_x, Name)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _x.CustomProperties.Select(Function(p) New DocumentProperty(_x, p.Name)).ToList().GetEnumerator()
        End Function

    End Class

    Public Class DocumentProperty

        Private ReadOnly _x As XLWorkbook
        Private ReadOnly _name As String

        Friend Sub New(x As XLWorkbook, name As String)
            _x = x
            _name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim v = _x.CustomProperty(_name).Value
                ' Office's Number properties are whole numbers.
                If TypeOf v Is Double AndAlso CDbl(v) = Math.Floor(CDbl(v)) AndAlso Math.Abs(CDbl(v)) <= Integer.MaxValue Then Return CInt(v)
                Return v
            End Get
            Set(value As Object)
                Dim type = Me.Type
                _x.CustomProperties.Delete(_name)
                _x.CustomProperties.Add(_name, Typed(value, type))
            End Set
        End Property

        Public ReadOnly Property Type As MsoDocProperties
            Get
                Dim v = _x.CustomProperty(_name).Value
                If TypeOf v Is Boolean Then Return MsoDocProperties.msoPropertyTypeBoolean
                If TypeOf v Is Date Then Return MsoDocProperties.msoPropertyTypeDate
                ' A Float property is stored as a Double too, so this stub reads it back as
                ' msoPropertyTypeNumber, where Office keeps msoPropertyTypeFloat. Setting its
                ' Value then goes through CLng in Typed, so 3.7 is stored as 4.
                If TypeOf v Is Double Then Return MsoDocProperties.msoPropertyTypeNumber
                Return MsoDocProperties.msoPropertyTypeString
            End Get
        End Property

        Public Sub Delete()
            _x.CustomProperties.Delete(_name)
        End Sub

        ''' <summary>The value as a property of that type holds it.</summary>
        Friend Shared Function Typed(value As Object, type As MsoDocProperties) As Object
            Select Case type
                Case MsoDocProperties.msoPropertyTypeBoolean : Return CBool(value)
                Case MsoDocProperties.msoPropertyTypeDate : Return CDate(value)
                Case MsoDocProperties.msoPropertyTypeNumber : Return CDbl(CLng(value))
                Case MsoDocProperties.msoPropertyTypeFloat : Return CDbl(value)
                Case Else : Return Convert.ToString(value)
            End Select
        End Function

    End Class

End Namespace
