Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of the strings kept in the registry and in App.config. Setting one of
''' the two properties makes the other readable; Encripta and DesEncripta do the same explicitly.
''' </summary>
Public Class Criptografia
    ''' <summary>
    ''' Every instance derives its key from this constant, so changing it leaves values already
    ''' stored undecryptable, and they then read back as "".
    ''' </summary>
    Private Const Clave As String = "Conection.Criptografia"
    Private _Encriptado As String = ""
    Private _DesEncriptado As String = ""

    Public Property Dato_Encriptado() As String
        Get
            Return _Encriptado
        End Get
        Set(ByVal value As String)
            _Encriptado = value
            ' Setting either property recomputes the other at once, so a reused instance needs no
            ' reset between values.
            DesEncripta()
        End Set
    End Property

    Public Property Dato_DesEncriptado() As String
        Get
            Return _DesEncriptado
        End Get
        Set(ByVal value As String)
            _DesEncriptado = value
            Encripta()
        End Set
    End Property

    Private Shared Function Algoritmo() As TripleDES
        Dim des As TripleDES = TripleDES.Create()
        Using md5 As MD5 = MD5.Create()
            ' MD5 gives a 16-byte hash, which TripleDES takes as a two-part key.
            des.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(Clave))
        End Using
        des.Mode = CipherMode.ECB
        Return des
    End Function

    Public Sub Encripta()
        ' Null or empty plain text becomes "" rather than the encryption of an empty string.
        If String.IsNullOrEmpty(_DesEncriptado) Then _Encriptado = "" : Exit Sub
        Using des As TripleDES = Algoritmo()
            Dim datos() As Byte = Encoding.UTF8.GetBytes(_DesEncriptado)
            _Encriptado = Convert.ToBase64String(des.CreateEncryptor().TransformFinalBlock(datos, 0, datos.Length))
        End Using
    End Sub

    Public Sub DesEncripta()
        _DesEncriptado = ""
        If String.IsNullOrEmpty(_Encriptado) Then Exit Sub
        Try
            Using des As TripleDES = Algoritmo()
                Dim datos() As Byte = Convert.FromBase64String(_Encriptado)
                _DesEncriptado = Encoding.UTF8.GetString(des.CreateDecryptor().TransformFinalBlock(datos, 0, datos.Length))
            End Using
        Catch ex As Exception
            ' Invalid Base64 or an undecryptable value ends here, so callers get "", the same as
            ' for a missing setting, instead of an exception.
            _DesEncriptado = ""
        End Try
    End Sub
End Class
