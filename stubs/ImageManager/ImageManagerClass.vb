' Stand-in for the outside library ImageManagerClass, which can't be had here. EvriFen only
' creates these two classes (New) and sends them to spImageservice.asmx and back packed with the
' BinaryFormatter (DORLEVIKMarshalling), so they are serializable and hold nothing the callers
' don't read.

''' <summary>
''' An engagement's image request and reply (SPImgMainSupport.GetEngInfo).
''' </summary>
<Serializable()> _
Public Class EngInfo
End Class

''' <summary>
''' A domain's engagement data (SPImgMainSupport.GetDomainInfo).
''' </summary>
<Serializable()> _
Public Class Domaininfo
End Class
