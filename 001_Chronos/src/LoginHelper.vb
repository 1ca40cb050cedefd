Imports Base.Extensions
Imports Chronos.Obsidian

Public Class LoginHelper

        ''' <summary>
        ''' Marks a string as a login token. DecodeToken rejects any non-empty token that does not
        ''' start with this prefix.
        ''' </summary>
        Private Const TokenPrafix As String = "LT"

        ''' <summary>
        ''' Builds the token as the prefix plus the Base64 of "encryptedUser:encryptedPassword",
        ''' using the Crypt extension with its first flag False. DecodeToken reverses this by
        ''' calling Crypt with that flag True.
        ''' </summary>
        Public Shared Function GenerateToken(ByVal username As String, ByVal password As String) As String
            Dim cryptedUsername As String = username.Crypt(False, False)
            Dim cryptedPassword As String = password.Crypt(False, False)

            Dim token As String = String.Format("{0}:{1}", cryptedUsername, cryptedPassword)

            Return TokenPrafix & token.ToBase64
        End Function

        ''' <summary>
        ''' Checks a password for userId and returns whether it matched. Salt is ByRef: when the
        ''' caller passes none, it is loaded from the database, and when none is stored, a fresh one
        ''' is created and handed back to the caller.
        ''' </summary>
        Public Shared Function ConfirmPassword(ByVal userId As Integer, ByVal password As String, ByRef Salt As String) As Boolean
            'Check ist überholt nur OSS nach password
            Dim OSSCheck As Boolean = False

            If String.IsNullOrEmpty(Salt) Then
                Salt = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetSalt(userId)
            End If
            If String.IsNullOrEmpty(Salt) Then
                'kein Salt gefunden, neues generieren
                OSSCheck = True
                Salt = Obsidian.Obsidian.CreateSaltBase64
            End If

            Dim hashedPwdBase64 As String = Obsidian.Obsidian.ComputeHashBase64(password, Salt, Obsidian.Obsidian.AlgorithmType.SHA256)
            Dim success As Boolean
            ' Without a stored salt, the password is compared in plain form with the stored
            ' password. Otherwise the SHA-256 hash of password and salt, in Base64, is checked by
            ' the login query.
            If OSSCheck Then
                success = (Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetPasswort(userId) = password)
            Else
                success = Query.Login.mdlQuery_Login.CheckHashedPwd(userId, hashedPwdBase64)
            End If

            ' A failed check is recorded through SetWrongPWDCount. A successful plain comparison
            ' stores the new hash and salt through SetPasswort, so the next check for this user
            ' takes the hash path.
            If Not success Then
                Query.Login.mdlQuery_Login.SetWrongPWDCount(userId)
            ElseIf success AndAlso OSSCheck Then
                Query.Mitarbeiter.mdlQuery_Mitarbeiter.SetPasswort(userId, hashedPwdBase64, Salt, password)
            End If

            Return success
        End Function


        ''' <summary>
        ''' Assigning the token decodes it at once and fills Username and Password. An empty or
        ''' Nothing token leaves both unset.
        ''' </summary>
        Public Sub New(ByVal loginToken As String)
            Me.LoginToken = loginToken
        End Sub

        Private prv_Username As String
        Public Property Username As String
            Get
                Return prv_Username
            End Get
            Set(value As String)
                ' Setting either credential regenerates the token from both current values.
                ' Setting Username and then Password therefore yields a token that holds both.
                prv_Username = value
                prv_LoginToken = GenerateToken(Username, Password)
            End Set
        End Property

        Private prv_Password As String
        Public Property Password As String
            Get
                Return prv_Password
            End Get
            Set(value As String)
                prv_Password = value
                prv_LoginToken = GenerateToken(Username, Password)
            End Set
        End Property

        Private prv_LoginToken As String
        Public Property LoginToken As String
            Get
                Return prv_LoginToken
            End Get
            Set(value As String)
                prv_LoginToken = value
                DecodeToken(LoginToken)
            End Set
        End Property

        ''' <summary>
        ''' Strips the prefix, decodes the Base64, splits at the first colon and decrypts both
        ''' parts. The results go straight into the backing fields, not through the properties, so
        ''' the stored token is not regenerated. For example, "LT" plus Base64("a:b") gives the
        ''' encrypted user "a" and the encrypted password "b".
        ''' </summary>
        Private Sub DecodeToken(ByVal token As String)
            If String.IsNullOrEmpty(token) Then Return
            If Not token.StartsWith(TokenPrafix) Then Throw New ArgumentException(String.Format("Aufbau des LoginTokens falsch. Muss mit '{0}' beginnen.", TokenPrafix))

            Dim loginTokenString As String = token.Substring(TokenPrafix.Length).FromBase64
            Dim seperatorIndex As Integer = loginTokenString.IndexOf(":"c)
            If seperatorIndex = -1 Then Throw New ArgumentException("LoginToken hat kein Trennzeichen für Benutzername und Passwort.")

            Dim cryptedUsername As String = loginTokenString.Substring(0, seperatorIndex)
            Dim cryptedPassword As String = loginTokenString.Substring(seperatorIndex + 1)

            prv_Username = cryptedUsername.Crypt(True, False)
            prv_Password = cryptedPassword.Crypt(True, False)
        End Sub

    End Class
