''' <summary>
''' Orders file paths and tracks a trial period. PathComparer sorts upper-cased paths, but puts a
''' path after another whose directory text appears inside its own. TrialManager derives elapsed,
''' remaining and expiry days from a first-run date that it keeps encrypted through SettingsStore.
''' GetFirstRunDate creates that date on first use, either directly or through ElapsedDays or
''' GetExpiryDate. Encrypt and Decrypt build the same MD5-derived key, so text written by one can be
''' read by the other.
''' </summary>
Public Class PathComparer
    Implements IComparer(Of String)

    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        x = x.ToUpper()
        y = y.ToUpper()

        Dim posX As Integer = x.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
        Dim posY As Integer = y.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

        ' Keeps the directory part including its trailing separator; a name with no separator
        ' gives a position of -1 and so an empty prefix.
        Dim tX As String = x.Substring(0, posX + 1)
        Dim tY As String = y.Substring(0, posY + 1)

        If tX <> tY Then
            ' Example: x in C:\A\B\ and y in C:\A\ gives tX containing tY, so the deeper x sorts
            ' after y. An empty prefix is contained in every string, so names without a separator
            ' come first.
            If tX.Contains(tY) Then
                Return 1
            ElseIf tY.Contains(tX) Then
                Return -1
            End If
        End If

        ' For the same directory or unrelated directories, compare the upper-cased full strings.
        Return x.CompareTo(y)

    End Function

End Class

Public Class TrialManager
    Private Const KEY As String = "HKCU\Software\EvriZo.com"
    Private Const ApplicationName As String = "BackgroundBot"

    ''' <summary>
    ''' GetExpiryDate fills InstallDateEndDate on its first call and reuses it afterward.
    ''' </summary>
    Private Shared InstallDate As Nullable(Of DateTime) = Nothing
    Private Shared InstallDateEndDate As Nullable(Of DateTime) = Nothing

    Public Shared Function IsLicensed() As Boolean
        Return True
    End Function

    Public Shared Function WarningDays() As Integer
        Return 7
    End Function
    Public Shared Function ElapsedDays() As Integer
        ' Adds 1 so the first-run day itself counts; if the interval counts days, a first run
        ' today gives 1, and RemainingDays gives 30 - 1 = 29.
        Return CInt(DateDiff(AppResources.Strings2.DayInterval(), GetFirstRunDate(), DateTime.Today) + 1)
    End Function

    Public Shared Function TrialLength() As Integer
        Return 30
    End Function

    Public Shared Function RemainingDays() As Integer
        Return TrialLength() - ElapsedDays()
    End Function

    Public Shared Function IsExpired() As Boolean
        Return DateTime.Today > GetExpiryDate()
    End Function

    Public Shared Function GetFirstRunDate() As DateTime
        If InstallDate.HasValue Then
            Return InstallDate.Value
        End If

        Using reg As New SettingsStore
            Dim sDateTime As String = reg.ReadValue(AppResources.Strings2.CH(), AppResources.Strings2.K(), AppResources.Strings2.H())

            ' A missing value, or one that fails to decrypt, yields Decrypt's fallback text, which
            ' the IsDate check below then rejects.
            sDateTime = Decrypt(sDateTime, AppResources.Strings2.K())

            ' With no readable date yet, today is recorded as the first run, so later calls read
            ' back the same date.
            If Not IsDate(sDateTime) Then
                sDateTime = DateTime.Today.ToString(AppResources.Strings2.BF())
                reg.WriteValue(AppResources.Strings2.CH(), AppResources.Strings2.K(), Encrypt(sDateTime, AppResources.Strings2.K()))
            End If

            Return DateValue(sDateTime)
        End Using
    End Function

    Public Shared Function GetExpiryDate() As DateTime
        If Not InstallDateEndDate.HasValue Then
            ' Subtracting one keeps the last day inclusive: a first run on day D expires after D
            ' plus 29, so IsExpired turns true on D plus 30.
            InstallDateEndDate = GetFirstRunDate().AddDays(TrialLength() - 1)
        End If

        Return InstallDateEndDate.Value
    End Function

    Public Shared Function Encrypt(ByVal sValue As String, ByVal sSecretKey As String) As String
        Dim mEncKey As System.Security.Cryptography.RijndaelManaged = New System.Security.Cryptography.RijndaelManaged()
        Dim mpMd5 As System.Security.Cryptography.MD5CryptoServiceProvider = New System.Security.Cryptography.MD5CryptoServiceProvider()

        Dim sResult As String = AppResources.Strings2.H()

        Try
            Dim aKey(31) As Byte
            Dim aBOfSecretKey() As Byte = mpMd5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(sSecretKey))
            ' The 32-byte key takes the 16-byte hash at offset 0 and again at offset 15; Decrypt
            ' builds the identical key.
            Array.Copy(aBOfSecretKey, 0, aKey, 0, 16)
            Array.Copy(aBOfSecretKey, 0, aKey, 15, 16)
            mEncKey.Key = aKey
            mEncKey.Mode = System.Security.Cryptography.CipherMode.ECB

            Dim crypto As System.Security.Cryptography.ICryptoTransform

            crypto = mEncKey.CreateEncryptor

            Dim byt() As Byte = System.Text.Encoding.ASCII.GetBytes(sValue)

            ' Cipher bytes become Base64 text so they can be stored as a string value.
            sResult = Convert.ToBase64String(crypto.TransformFinalBlock(byt, 0, byt.Length))

            Encrypt = sResult

        Catch ex As Exception
            Return AppResources.Strings2.H()
        End Try
    End Function

    Public Shared Function Decrypt(ByVal sValue As String, ByVal sSecretKey As String) As String
        Dim mEncKey As System.Security.Cryptography.RijndaelManaged = New System.Security.Cryptography.RijndaelManaged()
        Dim mpMd5 As System.Security.Cryptography.MD5CryptoServiceProvider = New System.Security.Cryptography.MD5CryptoServiceProvider()

        Dim sResult As String = AppResources.Strings2.H()

        Try
            Dim aKey(31) As Byte
            Dim aBOfSecretKey() As Byte = mpMd5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(sSecretKey))
            Array.Copy(aBOfSecretKey, 0, aKey, 0, 16)
            Array.Copy(aBOfSecretKey, 0, aKey, 15, 16)
            mEncKey.Key = aKey
            mEncKey.Mode = System.Security.Cryptography.CipherMode.ECB

            Dim crypto As System.Security.Cryptography.ICryptoTransform
            crypto = mEncKey.CreateDecryptor

            ' Invalid Base64 or a mismatched key throws here or in TransformFinalBlock, and the
            ' catch returns the fallback text.
            Dim byt() As Byte = Convert.FromBase64String(sValue)

            sResult = System.Text.Encoding.ASCII.GetString(crypto.TransformFinalBlock(byt, 0, byt.Length))

            Decrypt = sResult
        Catch ex As Exception
            Return AppResources.Strings2.H()
        End Try
    End Function

End Class
