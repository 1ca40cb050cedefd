Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Text

Namespace Obsidian
''' <summary>
''' https://www.codeproject.com/Articles/704865/Salted-Password-Hashing-Doing-it-Right
''' </summary>
<HideModuleName()>
Public Module Obsidian
    ''' <summary>
    ''' Erzeugt einen Zufallssalt
    ''' </summary>
    ''' <returns></returns>
    Public Function CreateSaltBase64() As String
        ' Uses SHA256, which gives a 32-byte salt.
        Return CreateSaltBase64(AlgorithmType.SHA256)
    End Function

    ''' <summary>
    ''' Erzeugt einen Zufallssalt auf Basis der gegebenen Hashfunktion
    ''' </summary>
    ''' <param name="hashAlgorithm"></param>
    ''' <returns></returns>
    Public Function CreateSaltBase64(ByVal hashAlgorithm As AlgorithmType) As String
        ' The enum value is the digest length in bits, so bits \ 8 gives bytes, and VB array
        ' bounds are inclusive, hence the -1. For SHA256, 256 \ 8 = 32 and New Byte(31) holds 32
        ' bytes; MD5 gives 16 bytes and SHA512 gives 64.
        Dim salt As Byte() = New Byte((hashAlgorithm \ 8) - 1) {}
        Using prng As New RNGCryptoServiceProvider()
            ' GetNonZeroBytes draws each byte from 1 to 255, so the salt never contains a zero
            ' byte.
            prng.GetNonZeroBytes(salt)
        End Using
        ' 32 salt bytes encode to 44 Base64 characters, the last of which is "=" padding.
        Return Convert.ToBase64String(salt)
    End Function

    ''' <summary>
    ''' Berechnet einen Hash aus einem Plaintext unter Verwendung eines Salts.
    ''' </summary>
    ''' <param name="plainText">Der Hash wird aus diesem Plaintext berechnet.</param>
    ''' <param name="SaltBase64">Der zur Berechnung verwendetet Salt (nach Base64 encodiert).</param>
    ''' <param name="hashAlgorithm">Die zur Berechnung verwendeten Hashfunktion</param>
    ''' <returns></returns>
    Public Function ComputeHashBase64(ByVal plainText As String, ByVal SaltBase64 As String, ByVal Optional hashAlgorithm As AlgorithmType = AlgorithmType.SHA256) As String

        Dim hash As HashAlgorithm

        ' Verification must pass the same algorithm that produced the stored hash, or the results
        ' differ. Any value outside the five members returns the fixed text instead of a hash,
        ' without throwing.
        Select Case hashAlgorithm
            Case AlgorithmType.MD5
                hash = New MD5CryptoServiceProvider
            Case AlgorithmType.SHA1
                hash = New SHA1Managed
            Case AlgorithmType.SHA256
                hash = New SHA256Managed
            Case AlgorithmType.SHA384
                hash = New SHA384Managed
            Case AlgorithmType.SHA512
                hash = New SHA512Managed
            Case Else
                Return "NoAlgorithmTypeSpecified"
        End Select

        ' The input is the UTF-8 plaintext followed by the decoded salt bytes; verification must
        ' rebuild it in the same order with the same salt, because swapping the parts changes the
        ' hash.
        Dim plainTextWithSalt As New List(Of Byte)

        plainTextWithSalt.AddRange(Encoding.UTF8.GetBytes(plainText))
        ' FromBase64String throws FormatException if SaltBase64 is not valid Base64.
        plainTextWithSalt.AddRange(Convert.FromBase64String(SaltBase64))

        Dim hashBytes As Byte()
        ' Using disposes the algorithm object even when ComputeHash throws.
        Using hash
            hashBytes = hash.ComputeHash(plainTextWithSalt.ToArray())
        End Using
        ' The result is (digest bits / 8) bytes in Base64, for example 32 bytes and 44 characters
        ' for SHA256.
        Return Convert.ToBase64String(hashBytes)
    End Function

#Region "Enumerations"
    ''' <summary>
    ''' Unterstützte SHA-Hashfunktionen
    ''' Der Wert der jeweiligen Aufzählung gibt die Ausgabelänge der Funktion in Bit an.
    ''' </summary>
    Public Enum AlgorithmType
        ''' <summary>
        ''' These bit counts also set the salt size in CreateSaltBase64.
        ''' </summary>
        MD5 = 128
        SHA1 = 160
        SHA256 = 256
        SHA384 = 384
        SHA512 = 512
    End Enum

    ''' <summary>
    ''' Mögliche Sicherheitsstärken
    ''' </summary>
    Public Enum SecurityStrength
        <Description("Niedrig")>
        Low = 1
        <Description("Mittel")>
        Medium = 2
        <Description("Hoch")>
        High = 3
    End Enum


    ''' <summary>
    ''' Minimum username lengths in characters for each level, compared directly with String.Length.
    ''' </summary>
    Public Enum UsernameMinLength
        <Description("Niedrig")>
        Low = 5
        <Description("Mittel")>
        Medium = 8
        <Description("Hoch")>
        High = 12
    End Enum

    ''' <summary>
    ''' The warning texts read these same values, so changing one changes both the check and the
    ''' message.
    ''' </summary>
    Public Enum PasswordMinLength
        <Description("Niedrig")>
        Low = 6
        <Description("Mittel")>
        Medium = 8
        <Description("Hoch")>
        High = 10
    End Enum

#End Region


    ''' <summary>
    ''' Reads the company's username and password levels once, at construction; the Check functions
    ''' and the parameterless warning texts all use those two levels.
    ''' </summary>
    Public Class SecurityStrengthChecker
        Dim CompID As Integer

        Public ReadOnly Property UsrStrength As SecurityStrength
            Get
                Return prv_UsrStrength
            End Get
        End Property

        Public ReadOnly Property PwdStrength As SecurityStrength
            Get
                Return prv_PwdStrength
            End Get
        End Property

        Public ReadOnly Property UserWarningText As String
            Get
                ' Delegates to the indexed overload with the company's username level.
                Return UserWarningText(UsrStrength)
            End Get
        End Property

        Public ReadOnly Property UserWarningText(strength As SecurityStrength) As String
            Get
                Select Case strength

                    Case SecurityStrength.High
                        ' The two-digit rule matches what CheckUsernameStrength requires for High.
                        Return $"Der Benutzername muss mindestens {CInt(UsernameMinLength.High)} Zeichen ,davon mindestens 2 Ziffern, enthalten."
                    Case SecurityStrength.Medium
                        Return $"Der Benutzername muss mindestens {CInt(UsernameMinLength.Medium)} Zeichen enthalten."
                    Case SecurityStrength.Low
                        Return $"Der Benutzername muss mindestens {CInt(UsernameMinLength.Low)} Zeichen enthalten."
                    Case Else
                        ' An unknown level yields an empty text here, while the password
                        ' counterpart returns a fixed message.
                        Return String.Empty
                End Select
            End Get
        End Property

        Public ReadOnly Property PasswordWarningText As String
            Get
                Return PasswordWarningText(PwdStrength)
            End Get
        End Property

        Public ReadOnly Property PasswordWarningText(strength As SecurityStrength) As String
            Get
                Select Case strength

                    Case SecurityStrength.High
                        Return $"Das Passwort muss mindestens {CInt(PasswordMinLength.High)} Zeichen (davon jeweils mindestens 2 Ziffern, einen Kleinbuchstaben, einen Großbuchstaben) enthalten."
                    Case SecurityStrength.Medium
                        Return $"Das Passwort muss mindestens {CInt(PasswordMinLength.Medium)} Zeichen, davon mindestens 2 Ziffern, enthalten."
                    Case SecurityStrength.Low
                        Return $"Das Passwort muss mindestens {CInt(PasswordMinLength.Low)} Zeichen enthalten."
                    Case Else
                        Return "Unknown SecurityStrength"
                End Select
            End Get
        End Property

        Sub New(CompanyID As Integer)
            CompID = CompanyID
            ' The Medium initializers run first but are always overwritten here by the company's
            ' settings.
            prv_UsrStrength = Chronos.Settings.Settings.Companys(CompanyID).UsernameStrength
            prv_PwdStrength = Chronos.Settings.Settings.Companys(CompanyID).PasswordStrength
        End Sub

        Private prv_UsrStrength As SecurityStrength = SecurityStrength.Medium
        Private prv_PwdStrength As SecurityStrength = SecurityStrength.Medium

        Public Function CheckUsernameStrength(usr As String) As Boolean
            Select Case prv_UsrStrength
                Case SecurityStrength.High
                    ' Not CountDigits(usr) < 2 means at least two digits. For example,
                    ' "mueller12345" has 12 characters and 5 digits and passes, while
                    ' "mueller1234" fails at 11 characters.
                    Return usr.Length >= UsernameMinLength.High AndAlso Not CountDigits(usr) < 2
                Case SecurityStrength.Medium
                    Return usr.Length >= UsernameMinLength.Medium
                Case SecurityStrength.Low
                    Return usr.Length >= UsernameMinLength.Low
                Case Else
                    Return False
            End Select
        End Function

        Public Function CheckPasswordStrength(pwd As String) As Boolean
            Select Case prv_PwdStrength
                Case SecurityStrength.High
                    ' Comparing with ToLower and ToUpper checks for at least one upper-case and
                    ' one lower-case letter. "Sommer2024" has 10 characters and 4 digits and
                    ' differs from both conversions, so it passes; "sommer2024" equals its
                    ' lower-case form and fails.
                    Return pwd.Length >= PasswordMinLength.High AndAlso
                           CountDigits(pwd) >= 2 AndAlso
                           Not pwd.ToLower = pwd AndAlso
                           Not pwd.ToUpper = pwd
                Case SecurityStrength.Medium
                    Return pwd.Length >= PasswordMinLength.Medium AndAlso
                           Not CountDigits(pwd) < 2
                Case SecurityStrength.Low
                    Return pwd.Length >= PasswordMinLength.Low
                Case Else
                    ' An unknown level rejects every password.
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Only the characters "0" to "9" are counted, so other Unicode digit characters add
        ''' nothing.
        ''' </summary>
        Private Function CountDigits(str As String) As Integer
            Dim count As Integer = 0
            For Each c As Char In str
                Select Case c
                    Case "0"c To "9"c
                        count += 1
                End Select
            Next
            Return count
        End Function
    End Class

End Module

End Namespace
