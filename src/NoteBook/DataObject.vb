Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Runtime.Serialization

Namespace NoteBook
<Serializable()>
Public Class DataObject
    Private _key As String
    Private _data As String
    Private _isProtected As Boolean
    ''' <summary>
    ''' Not serialized, and BinaryFormatter skips the constructor, so AfterDataObjectIsDeserialized
    ''' must recreate it before EncryptData or DecryptData run.
    ''' </summary>
    <NonSerialized()>
    Private TripleDes As TripleDESCryptoServiceProvider

    <OnDeserialized()>
    Public Sub AfterDataObjectIsDeserialized(ByVal context As StreamingContext)
        TripleDes = New TripleDESCryptoServiceProvider
        TripleDes.Key = TruncateHash(_key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    ''' <summary>
    ''' Stores the key only as its MD5 hex string; isProtected must be convertible to Boolean.
    ''' </summary>
    Public Sub Init(key As String, data As String, isProtected As String)
        _key = CalculateMD5Hash(key)
        _data = data
        _isProtected = isProtected
    End Sub

    ''' <summary>
    ''' SHA-1 yields 20 bytes and ReDim Preserve cuts or zero-pads them to length: the default
    ''' 24-byte key gets four trailing zeros, the 8-byte IV keeps the first eight.
    ''' </summary>
    Private Function TruncateHash(key As String, length As Integer) As Byte()
        Dim sha1Hasher As New SHA1CryptoServiceProvider
        Dim keyBytes() As Byte = Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1Hasher.ComputeHash(keyBytes)

        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    ''' <summary>
    ''' Non-ASCII characters become '?' before hashing; bytes from index 1 onward are written as two
    ''' lowercase hex digits each, 30 characters for the 16-byte digest.
    ''' </summary>
    Public Function CalculateMD5Hash(ByVal input As String) As String
        Dim md5Hasher As MD5 = System.Security.Cryptography.MD5.Create()
        Dim inputBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(input)
        Dim hash As Byte() = md5Hasher.ComputeHash(inputBytes)
        Dim sb As New StringBuilder

        For i As Integer = 1 To hash.Length - 1
            sb.Append(hash(i).ToString("x2"))
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The getter returns the stored hash, not the value last assigned.
    ''' </summary>
    Public Property Key As String
        Set(value As String)
            _key = CalculateMD5Hash(value)
        End Set
        Get
            Return _key
        End Get
    End Property

    Public Property Data As String
        Set(value As String)
            _data = value
        End Set
        Get
            Return _data
        End Get
    End Property

    Public Property IsProtected As Boolean
        Set(value As Boolean)
            _isProtected = value
        End Set
        Get
            Return _isProtected
        End Get
    End Property

    Public Function PasswordMatched(password As String) As Boolean
        Return CalculateMD5Hash(password) = _key
    End Function

    ''' <summary>
    ''' Rederives Key and IV from _key on each call, so a changed Key takes effect; a second call
    ''' encrypts the Base64 text again.
    ''' </summary>
    Public Sub EncryptData()
        TripleDes.Key = TruncateHash(_key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)

        Dim plainBytes() As Byte = Encoding.Unicode.GetBytes(_data)
        Dim ms As New MemoryStream
        Dim encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), CryptoStreamMode.Write)

        encStream.Write(plainBytes, 0, plainBytes.Length)
        encStream.FlushFinalBlock()

        _data = Convert.ToBase64String(ms.ToArray)
    End Sub

    ''' <summary>
    ''' Relies on the Key and IV already set by deserialization or an earlier EncryptData; the
    ''' plaintext is decoded as UTF-16 to match EncryptData.
    ''' </summary>
    Public Sub DecryptData()
        Dim encryptedBytes() As Byte = Convert.FromBase64String(_data)
        Dim ms As New MemoryStream
        Dim encStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)

        encStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        encStream.FlushFinalBlock()

        _data = Encoding.Unicode.GetString(ms.ToArray)
    End Sub

    Public Sub New()
        TripleDes = New TripleDESCryptoServiceProvider
    End Sub
End Class
End Namespace
