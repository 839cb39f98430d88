Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports AlriDorNew
Imports System.Text
Imports System.Security.Cryptography

Public Class Marshalling

#Region "Private Member Variables"
    ' Placeholder key material: replace with the real values.
    Dim KeyAlgo As Byte() = New Byte(23) {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8, &H9, &HA, &HB, &HC, &HD, &HE, &HF, &H10, &H11, &H12, &H13, &H14, &H15, &H16, &H17, &H18}
    Dim VectorAlgo As Byte() = New Byte(23) {&H18, &H17, &H16, &H15, &H14, &H13, &H12, &H11, &H10, &HF, &HE, &HD, &HC, &HB, &HA, &H9, &H8, &H7, &H6, &H5, &H4, &H3, &H2, &H1}
#End Region

#Region "Methods For Marshalling"
    ''' <summary>
    ''' This element is used to Marshall the authentication to array 
    ''' so that SOAP request contains only this bytes array as parameter.
    ''' </summary>
    ''' <param name="objAuthentication"></param>
    ''' <returns>This method an array of bytes ubtys</returns>
    ''' <remarks></remarks>
    Public Function PackAuthentication_ByteArray(ByVal objAuthentication As Authentication) As Byte()

        Dim Memory As New System.IO.MemoryStream

        Dim binaryFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        binaryFormatter.Serialize(Memory, objAuthentication)

        Dim arrGetAuthentication(CInt(Memory.Length)) As Byte

        arrGetAuthentication = Memory.ToArray()

        Dim RObj As Byte() = arrGetAuthentication

        Memory.Flush()

        Return RObj

    End Function

    ''' <summary>
    ''' This element extract from the Array of Bytes the Authentication 
    ''' object as structured event
    ''' </summary>
    ''' <param name="bytearray"></param>
    ''' <returns>authentication object</returns>
    ''' <remarks></remarks>
    Public Function UnPackAuthentication_ByteArray(ByVal bytearray As Byte()) As Authentication

        Dim fs As New System.IO.MemoryStream
        Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New MessageTypesBinder()}

        fs.Write(bytearray, 0, bytearray.Length)
        fs.Seek(0, SeekOrigin.Begin)

        Dim objAuthentication As Authentication = CType(bf.Deserialize(fs), Authentication)

        Dim RObj As Authentication = objAuthentication

        fs.Flush()

        Return RObj

    End Function

    ''' <summary>
    ''' This element is used to Marshall the Object to array 
    ''' so that SOAP request contains only this bytes array as parameter.
    ''' </summary>
    ''' <param name="source"></param>
    ''' <returns>This method an array of bytes ubtys</returns>
    ''' <remarks></remarks>
    Public Function Pack_ByteArray(Of T)(ByVal source As T) As Byte()

        Dim res As Byte()

        Using fs As New MemoryStream
            Using bf As New ObjectDisposer(Of BinaryFormatter)(New BinaryFormatter)
                bf.content.Serialize(fs, source)
                res = fs.ToArray
                fs.Flush()
            End Using
        End Using

        Return res

    End Function

    ''' <summary>
    ''' This element extract from the Array of Bytes the Object 
    ''' object as structured event
    ''' </summary>
    ''' <param name="bytes"></param>
    ''' <returns>authentication object</returns>
    ''' <remarks></remarks>
    Public Function UnPack_ByteArray(Of T)(ByVal bytes As Byte()) As T

        Dim res As T

        Using fs As New MemoryStream
            Using bf As New ObjectDisposer(Of BinaryFormatter)(New BinaryFormatter With {.Binder = New MessageTypesBinder()})
                fs.Write(bytes, 0, bytes.Length)
                fs.Seek(0, SeekOrigin.Begin)
                res = CType(bf.content.Deserialize(fs), T)
                fs.Flush()
            End Using
        End Using

        Return res

    End Function

    ''' <summary>
    ''' This Element is to convert the Array Of bytes to file 
    ''' and return boulean to indicate if conversion is succed
    ''' </summary>
    ''' <param name="bt"></param>
    ''' <param name="strTemppath"></param>
    ''' <param name="blnCreateFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertBytesToFile(ByVal bt As Byte(), ByVal strTemppath As String, ByVal blnCreateFile As Boolean) As Boolean
        ' Get the Bytes to files

        Dim fs As System.IO.FileStream = Nothing

        Try
            ' Create the writer for data.
            If blnCreateFile Then
                fs = New FileStream(strTemppath, FileMode.Create, FileAccess.Write, FileShare.Write)
            Else
                fs = New FileStream(strTemppath, FileMode.Append, FileAccess.Write, FileShare.Write)
            End If

            fs.Write(bt, 0, bt.Length - 1)
            fs.Close()

            Return True

        Catch ex As Exception
            Return False
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Function
#End Region


#Region "Four Layer Encription Method"

    ''' <summary>
    ''' This Layer use simple reflection that is 
    ''' replacing character with valid/known character.
    ''' </summary>
    ''' <param name="icText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Encrypt(ByVal icText As String) As String

        Dim oRan As New Random
        Dim myString As String = "" 'original text
        Dim return_string As String = "" 'encripted text
        Dim myChar As String = ""  'current character (to encript)
        Dim icLeng As Integer 'Length of text (to encript)
        Dim v As Integer

        icLeng = Len(icText)
        For v = 1 To (icLeng)
            myChar = Mid(icText, v, 1) 'Take next character
            If Asc(myChar) >= 65 And Asc(myChar) <= 80 Then
                myChar = Chr(Asc(myChar) + 10) 'A-P: +10
            ElseIf Asc(myChar) > 80 And Asc(myChar) <= 90 Then
                myChar = Chr(Asc(myChar) - 16)  'Q-Z: -16
            ElseIf Asc(myChar) >= 97 And Asc(myChar) <= 112 Then
                myChar = Chr(Asc(myChar) + 10) 'a-p: +10
            ElseIf Asc(myChar) > 112 And Asc(myChar) <= 122 Then
                myChar = Chr(Asc(myChar) - 16) 'q-z: -16
            ElseIf Asc(myChar) >= 48 And Asc(myChar) <= 54 Then
                myChar = Chr(Asc(myChar) + 3)  '0-6: +3
            ElseIf Asc(myChar) > 54 And Asc(myChar) <= 57 Then
                myChar = Chr(Asc(myChar) - 7)  '7-9: -7
            ElseIf Asc(myChar) >= 33 And Asc(myChar) < 40 Then
                myChar = Chr(Asc(myChar) + 8) '!..': +8
            ElseIf Asc(myChar) >= 40 And Asc(myChar) < 47 Then
                myChar = Chr(Asc(myChar) - 7) '40-46: -7
            ElseIf Asc(myChar) = 32 Then
                myChar = " " 'Space remains space
            End If
            return_string = return_string + myChar 'add to result
        Next v
        return_string = return_string.Insert(3, RandomStringGenerator())
        Encrypt = return_string
    End Function

    ''' <summary>
    ''' this Layer use Random alphametric 
    ''' string generation and insert it in the URL at Position = 3
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RandomStringGenerator() As String
        Dim strNewString As String = Nothing
        Dim intLength As Integer = 10
        Dim rndSequence As New Random
        Dim prtChar As Char() = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789".ToCharArray()
        Dim index As Integer = 0
        Dim res As Integer = 0
        For index = 0 To intLength - 1
            res = rndSequence.Next(prtChar.Length)
            strNewString &= prtChar(res).ToString()
        Next
        RandomStringGenerator = strNewString
    End Function


    ''' <summary>
    ''' This is used to encrypt the Request as first Layer
    ''' </summary>
    ''' <param name="InputKey"></param>
    ''' <param name="UserID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Encrypt(ByVal InputKey As String, ByVal UserID As Integer) As String

        Dim EncryptedSecondLevel As String = Nothing
        Dim MyKey As System.Byte() = New System.Byte() {}
        Dim testmd5 As String = ""
        Try
            If InputKey.Length > 0 Then
                Dim des As New TripleDESCryptoServiceProvider
                Dim ms As New MemoryStream

                Dim cs As CryptoStream
                If testmd5.Length > 0 Then
                    MyKey = System.Text.Encoding.UTF8.GetBytes(Left(testmd5, 24))
                    cs = New CryptoStream(ms, des.CreateEncryptor(MyKey, VectorAlgo), CryptoStreamMode.Write)
                Else
                    cs = New CryptoStream(ms, des.CreateEncryptor(KeyAlgo, VectorAlgo), CryptoStreamMode.Write)
                End If

                Dim sw As New StreamWriter(cs)
                sw.Write(InputKey)
                sw.Flush()
                cs.FlushFinalBlock()
                ms.Flush()

                'convert from byte array to string before passing to second level encryption
                EncryptedSecondLevel = EncryptSecondLevel(System.Convert.ToBase64String(ms.GetBuffer, 0, CInt(ms.Length)))
            End If
        Catch ex As Exception
            Throw New ApplicationException("URL has been tampered")

        Finally
            MyKey = Nothing
        End Try
        Return EncryptedSecondLevel
    End Function

    ''' <summary>
    ''' This is used to Encrypt the request as second layer.
    ''' </summary>
    ''' <param name="EncryptedFirstLevel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EncryptSecondLevel(ByVal EncryptedFirstLevel As String) As String

        '2_Triple -DES Encryprion from .NET

        Dim EncryptedSecondLevel As String = EncryptedFirstLevel
        Dim MyKey As System.Byte() = New System.Byte() {}

        Try
            If EncryptedFirstLevel.Length > 0 Then
                Dim des As New TripleDESCryptoServiceProvider
                Dim ms As New MemoryStream

                MyKey = System.Text.Encoding.UTF8.GetBytes(Left("REPLACE-WITH-SECOND-LEVEL-KEY", 24))

                Dim cs As New CryptoStream(ms, des.CreateEncryptor(MyKey, VectorAlgo), CryptoStreamMode.Write)
                Dim sw As New StreamWriter(cs)
                sw.Write(EncryptedFirstLevel)
                sw.Flush()
                cs.FlushFinalBlock()
                ms.Flush()
                'convert from byte array to string
                EncryptedSecondLevel = System.Convert.ToBase64String(ms.GetBuffer, 0, CInt(ms.Length))

            End If
        Catch ex As Exception
            Throw ex
        Finally
            MyKey = Nothing
        End Try
        Return EncryptedSecondLevel
    End Function

#End Region

    ''' <summary>
    ''' The unpacked messages may build only AlriDor's and this library's classes, the generic
    ''' collections and array lists that hold them, and plain values; any other type stops the
    ''' unpacking.
    ''' </summary>
    Private Class MessageTypesBinder
        Inherits Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim objType As Type = Type.GetType(typeName & ", " & assemblyName, True)
            If Not IsMessageType(objType) Then Throw New Runtime.Serialization.SerializationException("A received message holds a type it may not carry: " & typeName)
            Return objType
        End Function

        Private Shared Function IsMessageType(ByVal objType As Type) As Boolean
            If objType.IsArray Then Return IsMessageType(objType.GetElementType())
            If objType.IsGenericType Then Return objType.Namespace = "System.Collections.Generic" AndAlso objType.GetGenericArguments().All(AddressOf IsMessageType)
            Return objType.IsPrimitive OrElse objType.IsEnum OrElse objType Is GetType(String) OrElse objType Is GetType(DateTime) OrElse objType Is GetType(ArrayList) OrElse
                objType.Assembly Is GetType(Authentication).Assembly OrElse objType.Assembly Is GetType(MessageTypesBinder).Assembly
        End Function
    End Class

End Class
