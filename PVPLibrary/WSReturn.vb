' Serializable return object pairing a DataSet payload and a string payload with the error state
' inherited from SPErrorObject. Neither constructor sets the payloads, and the integer constructor
' passes its error number to the base constructor.
Option Strict On
Imports System.Data

<System.Serializable()> Public Class WSReturn
    Inherits SPErrorObject

    Dim bytObjEng As DataSet
    Dim strLeadsheetData As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal intErrorNumber As Integer)
        MyBase.New(intErrorNumber)
    End Sub

    Public Property DatasetObject() As DataSet
        Get
            Return (bytObjEng)
        End Get
        Set(ByVal Value As DataSet)
            bytObjEng = Value
        End Set

    End Property

    Public Property GetStringData() As String
        Get
            Return strLeadsheetData
        End Get
        Set(ByVal value As String)
            strLeadsheetData = value
        End Set
    End Property
End Class
