Imports System.Security.Cryptography
Imports System.Text

Module Encriptacion

    Public Function EncriptarUser(Input As String, Usuario As Propiedades) As String
        Dim byteData As Byte() = Encoding.ASCII.GetBytes(Usuario.Usuario)
        Dim byteKey As Byte() = Convert.FromBase64String("<USER_TRIPLEDES_KEY_BASE64>")
        Dim ByteInput As Byte() = Encoding.UTF8.GetBytes(Input)
        Dim Proveedor As New TripleDESCryptoServiceProvider With
        {.Key = byteKey, .IV = byteData}
        Dim ByteResult As Byte() = Proveedor.CreateEncryptor().TransformFinalBlock(ByteInput, 0, ByteInput.Length)

        Return Convert.ToBase64String(ByteResult)
    End Function

    Public Function DesencriptarUser(Input As String, Usuario As Propiedades) As String
        Try

            Dim byteData As Byte() = Encoding.ASCII.GetBytes(Usuario.Usuario)
            Dim byteKey As Byte() = Convert.FromBase64String("<USER_TRIPLEDES_KEY_BASE64>")
            Dim ByteInput As Byte() = Convert.FromBase64String(Input)

            Dim Proveedor As New TripleDESCryptoServiceProvider
            Proveedor.Key = byteKey
            Proveedor.IV = byteData

            Dim ByteResult As Byte() = Proveedor.CreateDecryptor.TransformFinalBlock(ByteInput, 0, ByteInput.Length)

            Return Encoding.UTF8.GetString(ByteResult)
        Catch
            Return Nothing
        End Try

    End Function


    Public Function Encriptar(Input As String) As String
        Dim byteData As Byte() = Encoding.ASCII.GetBytes(My.Settings.VectorEncrip)
        Dim byteKey As Byte() = Convert.FromBase64String(My.Settings.ClaveEncrip)
        Dim ByteInput As Byte() = Encoding.UTF8.GetBytes(Input)
        Dim Proveedor As New TripleDESCryptoServiceProvider With
        {.Key = byteKey, .IV = byteData}
        Dim ByteResult As Byte() = Proveedor.CreateEncryptor().TransformFinalBlock(ByteInput, 0, ByteInput.Length)

        Return Convert.ToBase64String(ByteResult)
    End Function

    Public Function Desencriptar(Input As String) As String
        Try

            Dim byteData As Byte() = Encoding.ASCII.GetBytes(My.Settings.VectorEncrip)
            Dim byteKey As Byte() = Convert.FromBase64String(My.Settings.ClaveEncrip)
            Dim ByteInput As Byte() = Convert.FromBase64String(Input)

            Dim Proveedor As New TripleDESCryptoServiceProvider
            Proveedor.Key = byteKey
            Proveedor.IV = byteData

            Dim ByteResult As Byte() = Proveedor.CreateDecryptor.TransformFinalBlock(ByteInput, 0, ByteInput.Length)

            Return Encoding.UTF8.GetString(ByteResult)
        Catch
            Return Nothing
        End Try

    End Function

    Public Function EncTo64(Input As String) As String
        Return Convert.ToBase64String(Encoding.ASCII.GetBytes(Input))
    End Function

    Public Function DesTo64(Input As String) As String
        Try

            Dim InputMod as Byte() = Convert.FromBase64String(input)
            return Encoding.ASCII.GetString(InputMod)

        Catch
            Return Nothing
        End Try

    End Function

End Module
