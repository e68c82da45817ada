Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Encrypts the user's data and reads and writes the program's registry values. Every cipher is
''' AES with a key made by SHA-256 from the type number or the key words; the text is Base64 of
''' the vector, the cipher and a 16-byte HMAC of both. The vector comes from the HMAC of the data,
''' so the same data with the same key always gives the same text. Any text that was not made
''' with the same key decrypts to Nothing.
''' </summary>
Public Class UtilCodEqTELRARA

    Public Function EncriptaTELRARA(ByVal TipoDeDato As Integer, ByVal DatoAEncriptar As String) As String
        Return Cifra("Tipo" & TipoDeDato, DatoAEncriptar)
    End Function

    Public Function DesencriptaTELRARA(ByVal TipoDeDato As Integer, ByVal DatoADesencriptar As String) As String
        Return Descifra("Tipo" & TipoDeDato, DatoADesencriptar)
    End Function

    Public Function EncriptaCtsTELRARA(ByVal Llave As String, ByVal DatoAEncriptar As String) As String
        Return Cifra("Cts" & Llave, DatoAEncriptar)
    End Function

    Public Function DesencriptaCtsTELRARA(ByVal Llave As String, ByVal DatoADesencriptar As String) As String
        Return Descifra("Cts" & Llave, DatoADesencriptar)
    End Function

    Public Function EncriptarEnTELRARA(ByVal Llave1 As String, ByVal Llave2 As String, ByVal DatoAEncriptar As String) As String
        Return Cifra("En" & Llave1 & vbNullChar & Llave2, DatoAEncriptar)
    End Function

    Public Function DesencriptarEnTELRARA(ByVal Llave1 As String, ByVal Llave2 As String, ByVal DatoADesencriptar As String) As String
        Return Descifra("En" & Llave1 & vbNullChar & Llave2, DatoADesencriptar)
    End Function

    ''' <summary>
    ''' Writes the value under HKEY_CURRENT_USER\SubLlave and gives it back.
    ''' </summary>
    Public Function IngresaReged(ByVal SubLlave As String, ByVal NombreDato As String, ByVal ValorDato As String) As String
        Using Llave As RegistryKey = Registry.CurrentUser.CreateSubKey(SubLlave)
            Llave.SetValue(NombreDato, If(ValorDato, ""))
        End Using
        Return ValorDato
    End Function

    ''' <summary>
    ''' A missing key or value reads as "".
    ''' </summary>
    Public Function DameReged(ByVal SubLlave As String, ByVal NombreDato As String) As String
        Using Llave As RegistryKey = Registry.CurrentUser.OpenSubKey(SubLlave)
            If Llave Is Nothing Then Return ""
            Return CStr(Llave.GetValue(NombreDato, ""))
        End Using
    End Function

    Private Shared Function Llaves(ByVal Clave As String, ByRef LlaveMac As Byte()) As Byte()
        Using Sha As SHA256 = SHA256.Create()
            LlaveMac = Sha.ComputeHash(Encoding.UTF8.GetBytes("Mac" & vbNullChar & Clave))
            Return Sha.ComputeHash(Encoding.UTF8.GetBytes("Aes" & vbNullChar & Clave))
        End Using
    End Function

    Private Shared Function Sello(ByVal LlaveMac As Byte(), ByVal Datos As Byte()) As Byte()
        Using Mac As New HMACSHA256(LlaveMac)
            Dim Completo As Byte() = Mac.ComputeHash(Datos)
            ReDim Preserve Completo(15)
            Return Completo
        End Using
    End Function

    Private Shared Function Cifra(ByVal Clave As String, ByVal Dato As String) As String
        Dim LlaveMac As Byte() = Nothing
        Dim LlaveAes As Byte() = Llaves(Clave, LlaveMac)
        Dim Plano As Byte() = Encoding.UTF8.GetBytes(If(Dato, ""))
        Using Aes As Aes = Aes.Create()
            Aes.Key = LlaveAes
            Aes.IV = Sello(LlaveMac, Plano)
            Dim Cifrado As Byte() = Aes.CreateEncryptor().TransformFinalBlock(Plano, 0, Plano.Length)
            Dim Cuerpo As Byte() = Aes.IV.Concat(Cifrado).ToArray()
            Return Convert.ToBase64String(Cuerpo.Concat(Sello(LlaveMac, Cuerpo)).ToArray())
        End Using
    End Function

    Private Shared Function Descifra(ByVal Clave As String, ByVal Texto As String) As String
        Dim Todo As Byte()
        Try
            Todo = Convert.FromBase64String(If(Texto, ""))
        Catch ex As FormatException
            Return Nothing
        End Try
        If Todo.Length < 48 Then Return Nothing
        Dim LlaveMac As Byte() = Nothing
        Dim LlaveAes As Byte() = Llaves(Clave, LlaveMac)
        Dim Cuerpo As Byte() = Todo.Take(Todo.Length - 16).ToArray()
        If Not Sello(LlaveMac, Cuerpo).SequenceEqual(Todo.Skip(Todo.Length - 16)) Then Return Nothing
        Using Aes As Aes = Aes.Create()
            Aes.Key = LlaveAes
            Aes.IV = Cuerpo.Take(16).ToArray()
            Return Encoding.UTF8.GetString(Aes.CreateDecryptor().TransformFinalBlock(Cuerpo, 16, Cuerpo.Length - 16))
        End Using
    End Function

End Class
