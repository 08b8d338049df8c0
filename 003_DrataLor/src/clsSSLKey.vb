Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Cryptography
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security

''' <summary>
''' Opens the private key of a fiscal certificate (the .key file: a PKCS#8 EncryptedPrivateKeyInfo,
''' DER bytes) with its password and hands it back as an RSA provider for signing. The decryption
''' is the NuGet package BouncyCastle's. A wrong password or bytes that are no such key give
''' Nothing, which the callers test.
''' </summary>
Public NotInheritable Class clsSSLKey

    Private Sub New()
    End Sub

    Public Shared Function DecodeEncryptedPrivateKeyInfo(ByVal Llave As Byte(), ByVal Clave As SecureString) As RSACryptoServiceProvider
        Dim mPuntero As IntPtr = IntPtr.Zero
        Dim mClave As Char() = New Char() {}
        Try
            mPuntero = Marshal.SecureStringToGlobalAllocUnicode(Clave)
            mClave = Marshal.PtrToStringUni(mPuntero).ToCharArray()
            Dim mLlave As RsaPrivateCrtKeyParameters = TryCast(PrivateKeyFactory.DecryptKey(mClave, Llave), RsaPrivateCrtKeyParameters)
            If mLlave Is Nothing Then Return Nothing
            Dim rsa As New RSACryptoServiceProvider()
            rsa.ImportParameters(DotNetUtilities.ToRsaParameters(mLlave))
            Return rsa
        Catch ex As Exception
            Return Nothing
        Finally
            If mPuntero <> IntPtr.Zero Then Marshal.ZeroFreeGlobalAllocUnicode(mPuntero)
            Array.Clear(mClave, 0, mClave.Length)
        End Try
    End Function

End Class
