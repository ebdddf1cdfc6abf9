Imports System.Security.Cryptography
Imports System.Text

Public Class ClassBase
    ''' <summary>
    ''' Base64 text whose decoded bytes are the TripleDES key of both methods below. Desencriptar
    ''' can only read what Encriptar made with this same value.
    ''' </summary>
    Private Const Clave As String = "mYxxxDzEg96G+cAlDmIQvW9SBQLTPtEg"

    Public Shared Function Encriptar(ByVal Input As String) As String
        Try
            ' Eight ASCII bytes, one TripleDES block, serve as the IV on both sides. Because key
            ' and IV are fixed, equal Input always gives equal output.
            Dim IV = Encoding.ASCII.GetBytes("IV_8_BYT")
            Dim Key = Convert.FromBase64String(Clave)
            Dim Data = Encoding.UTF8.GetBytes(Input)
            Dim Provider = New TripleDESCryptoServiceProvider()
            Provider.Key = Key
            Provider.IV = IV

            ' The provider pads by default (PKCS7), so even "" encrypts to one full block. A ""
            ' result therefore means a failure was caught, for example Nothing as Input.
            Dim msEncrypt = Provider.CreateEncryptor().TransformFinalBlock(Data, 0, Data.Length())
            Return Convert.ToBase64String(msEncrypt)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function Desencriptar(ByVal Input As String) As String
        Try
            Dim IV = Encoding.ASCII.GetBytes("IV_8_BYT")
            Dim Key = Convert.FromBase64String(Clave)
            Dim Data = Convert.FromBase64String(Input)
            Dim TripleDES = New TripleDESCryptoServiceProvider()
            TripleDES.Key = Key
            TripleDES.IV = IV
            ' Text that is not Base64 throws at the decode step. Text made with another key or IV
            ' usually fails padding here. Both come back as "", the same as decrypting an
            ' encrypted empty string.
            Dim msDecrypt = TripleDES.CreateDecryptor().TransformFinalBlock(Data, 0, Data.Length())
            Return Encoding.UTF8.GetString(msDecrypt)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function ObtenerMac() As String
        Dim macID As String = ""
        Dim myAdaptateurs() As System.Net.NetworkInformation.NetworkInterface = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
        For Each UneInterface As System.Net.NetworkInformation.NetworkInterface In myAdaptateurs
            ' The first adapter of type Ethernet, in the order GetAllNetworkInterfaces lists them,
            ' is used whether it is up or down. With none, "" is returned.
            If UneInterface.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Ethernet Then
                macID = String.Format("{0}", UneInterface.GetPhysicalAddress)
                Exit For
            End If
        Next
        Return macID
    End Function

    'Texto de la copia que CargarArchivos hace de ListaDePrecios
    Public Shared Function LeerInsumosEncriptado() As String
        ' Fixed path and no Try: unlike the methods above, a missing file throws to the caller.
        ' The text comes back as stored, not decrypted.
        Return System.IO.File.ReadAllText("c:\stemp\ListaDePrecios")
    End Function
End Class
