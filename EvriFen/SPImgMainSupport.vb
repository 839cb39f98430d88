' Wraps calls to the SPImageService web service. Each call builds a fresh proxy, points it at
' spImageservice.asmx through GetPathURL, and passes it to SetCookieToWebService to attach the
' shared cookie container, an infinite timeout and the default credentials. Engagement and domain
' data travel as byte arrays, packed and unpacked with DORLEVIKMarshalling. Most requests send the
' Guid value as the session key, and every caught exception is rethrown to the caller.
Imports ImageManagerClass
Imports System.Net
Imports EvriFen.ImageManager


Public Class SPImgMainSupport
    Inherits SPCommonClass

    ''' <summary>
    ''' Backing field for Guid. GetEngInfo reads it directly while GetDomainInfo goes through the
    ''' property, so both send the same value.
    ''' </summary>
    Dim strguid As String

    Public Property Guid() As String
        Get
            Return strguid
        End Get
        Set(ByVal Value As String)

            strguid = Value
        End Set

    End Property

    ''' <summary>
    ''' If no container is stored yet, stores value, or a new container when value is Nothing, and
    ''' returns what was stored. Once a container exists, it is replaced by value as given, and
    ''' value is returned even if it is Nothing.
    ''' </summary>
    Public Function SetCookie(ByVal value As CookieContainer) As CookieContainer
        If spwscookie Is Nothing Then
            spwscookie = value
            If spwscookie Is Nothing Then spwscookie = New CookieContainer()
            Return spwscookie
        Else
            spwscookie = value
            Return value
        End If
    End Function

    ''' <summary>
    ''' objWs is late bound, so any proxy exposing these members works. The container is created
    ''' only once and then reused, letting every proxy share the same cookies.
    ''' </summary>
    Public Sub SetCookieToWebService(ByVal objWs)
        If spwscookie Is Nothing Then
            spwscookie = New CookieContainer()

            objWs.cookiecontainer = spwscookie
            ' A timeout of -1 means the proxy waits indefinitely for a response.
            objWs.timeout = -1
            ResetVariable()
        Else
            objWs.cookiecontainer = spwscookie
            objWs.timeout = -1
            ResetVariable()
        End If
        objWs.Credentials = CredentialCache.DefaultCredentials
    End Sub


    Public Function GetDomainInfo(ByVal arrstrData() As String) As Domaininfo
        Dim dorlevik As DORLEVIKMarshalling
        dorlevik = New DORLEVIKMarshalling()
        Dim domaininfo As New Domaininfo()
        Dim objwsimage As SPImageService
        Dim arr() As Byte

        Try
            objwsimage = New SPImageService()
            objwsimage.Url = GetPathURL("spImageservice.asmx")
            SetCookieToWebService(objwsimage)
            ' Sends the session Guid with the string array and unpacks the returned bytes into a
            ' Domaininfo.
            arr = objwsimage.GetDomainEngagement(Guid, arrstrData)
            domaininfo = dorlevik.UnPackDomainInfoByte(arr)
            Return domaininfo
        Catch ex As Exception
            Throw ex
        Finally
            ' Only clears the local references, and nothing is disposed.
            dorlevik = Nothing
            objwsimage = Nothing
        End Try
    End Function

    Public Function GetEngInfo(ByVal objEnginfo As EngInfo) As EngInfo
        Dim dorlevik1 As DORLEVIKMarshalling
        dorlevik1 = New DORLEVIKMarshalling()
        Dim domaininfo As New Domaininfo()
        Dim objwseng As SPImageService
        Dim arr() As Byte
        Try
            objwseng = New SPImageService()
            objwseng.Url = GetPathURL("spImageservice.asmx")
            SetCookieToWebService(objwseng)
            ' Round trip: packs the engagement to bytes, sends them with strguid, and unpacks the
            ' reply into a new EngInfo that replaces the argument.
            arr = dorlevik1.PackEng_ByteArray(objEnginfo)
            arr = objwseng.GetEngagementImages(strguid, arr)
            objEnginfo = dorlevik1.UnpackEngByte(arr)
            Return objEnginfo
        Catch ex As Exception
            Throw ex
        Finally
            dorlevik1 = Nothing
            objwseng = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Makes the same request as GetEngInfo but returns the reply bytes without unpacking them.
    ''' </summary>
    Public Function GetEngInfoByte(ByVal objEnginfo As EngInfo) As Byte()
        Dim dorlevik1 As DORLEVIKMarshalling
        dorlevik1 = New DORLEVIKMarshalling()
        Dim domaininfo As New Domaininfo()
        Dim objwseng As SPImageService
        Dim arr() As Byte
        Try
            objwseng = New SPImageService()
            objwseng.Url = GetPathURL("spImageservice.asmx")
            SetCookieToWebService(objwseng)
            arr = dorlevik1.PackEng_ByteArray(objEnginfo)
            arr = objwseng.GetEngagementImages(strguid, arr)
            Return arr
        Catch ex As Exception
            Throw ex
        Finally
            dorlevik1 = Nothing
            objwseng = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Sends the strGuid argument rather than the Guid property, and returns the service's Boolean
    ''' answer unchanged.
    ''' </summary>
    Public Function SetImageManagerSession(ByVal strGuid As String) As Boolean
        Dim objws As SPImageService
        Dim blnresult As Boolean
        Try
            objws = New SPImageService()
            objws.Url = GetPathURL("spImageservice.asmx")
            SetCookieToWebService(objws)
            blnresult = objws.SetSession(strGuid)
            Return blnresult
        Catch ex As Exception
            Throw ex
        Finally
            objws = Nothing
        End Try
    End Function

End Class
