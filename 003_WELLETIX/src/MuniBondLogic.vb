''' <summary>
''' Municipal-bond rules built on the master tables the verification service returns
''' (RENVIVANContainer.8 fills MasterTables when the tables come back).
''' </summary>
Public Class MuniBondLogic
    Public MasterTables As DataSet
End Class
