Public Class SettingsStore
    Implements IDisposable

    Private HKey As Microsoft.Win32.RegistryKey
    Private IsDisposed As Boolean

#Region "Win32API Declarations"

    ''' <summary>
    ''' The ANSI entry points convert strings through the system code page, so characters
    ''' outside it are not kept.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias _
        "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString _
        As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias _
        "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

#End Region

    ''' <summary>
    ''' When Key equals Strings2.H() the whole subkey is removed; otherwise only the named value
    ''' is. Any failure, including a missing key or value, comes back as False rather than an
    ''' exception.
    ''' </summary>
    Public Function DeleteEntry(ByVal KeyName As String, Optional ByVal Key As String = "") As Boolean
        Try
            ' Format the name of the key.
            Me.FormatKeyName(KeyName, HKey, KeyName)

            ' Delete the entire key or just the value the user wants to delete.
            If Key <> AppResources.Strings2.H() Then
                Using reg As Microsoft.Win32.RegistryKey = HKey.OpenSubKey(KeyName, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
                    reg.DeleteValue(Key)
                End Using
            Else
                ' False means a missing subkey is not an error. A subkey that still has child
                ' subkeys throws, so that case returns False.
                HKey.DeleteSubKey(KeyName, False)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' DefaultValue is returned only when the key exists but the value does not. A missing key
    ''' or any exception returns Strings2.H() instead.
    ''' </summary>
    Public Function ReadValue(ByVal KeyName As String, ByVal KeySubName As String, _
            Optional ByVal DefaultValue As String = "") As String
        Try
            ' Format the name of the key.
            Me.FormatKeyName(KeyName, HKey, KeyName)

            Using reg As Microsoft.Win32.RegistryKey = HKey.OpenSubKey(KeyName)

            ' If no value name was given, read the default value of the key.
            If Not IsNothing(reg) Then
                If KeySubName = AppResources.Strings2.H() Then
                    Return CStr(reg.GetValue(AppResources.Strings2.H(), DefaultValue))
                Else
                    Return CStr(reg.GetValue(KeySubName, DefaultValue))
                End If
            Else
                Return AppResources.Strings2.H()
            End If
            End Using
        Catch ex As Exception
            Return AppResources.Strings2.H()
        End Try
    End Function
    Public Function WriteValue(ByVal KeyName As String, ByVal KeySubName As String, _
            ByVal KeyValue As String) As Boolean
        Try
            ' Format the name of the key
            Me.FormatKeyName(KeyName, HKey, KeyName)

            ' Opened writable because SetValue throws on a read-only key.
            Dim reg As Microsoft.Win32.RegistryKey = HKey.OpenSubKey(KeyName, True)

            ' Key doesn't exist, create it
            If (IsNothing(reg)) Then
                ' CreateSubKey creates every missing level of the path in one call.
                reg = HKey.CreateSubKey(KeyName)
            End If

            ' "Save" the key and return the result of that operation.
            If Not IsNothing(reg) Then
                Using reg
                    reg.SetValue(KeySubName, KeyValue)
                End Using
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Same as the String overload, except that the Integer is stored as a DWORD value instead
    ''' of a string value.
    ''' </summary>
    Public Function WriteValue(ByVal KeyName As String, ByVal KeySubName As String, _
            ByVal KeyValue As Integer) As Boolean
        Try
            ' Format the name of the key
            Me.FormatKeyName(KeyName, HKey, KeyName)

            Dim reg As Microsoft.Win32.RegistryKey = HKey.OpenSubKey(KeyName, True)

            ' Key doesn't exist, create it
            If (IsNothing(reg)) Then
                reg = HKey.CreateSubKey(KeyName)
            End If

            ' "Save" the key and return the result of that operation.
            If Not IsNothing(reg) Then
                Using reg
                    Call reg.SetValue(KeySubName, KeyValue)
                End Using
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resolves the hive prefix of KeyName. HKey is ByRef and callers pass the HKey field, so
    ''' the chosen hive stays on the instance and is reused by later calls whose name has no
    ''' recognised prefix.
    ''' </summary>
    Private Sub FormatKeyName(ByVal KeyName As String, ByRef HKey As Microsoft.Win32.RegistryKey, ByRef NewName As String)
        Dim HKeyNames() As String = New String() {AppResources.Strings2.Ca(), _
                            AppResources.Strings2.HiveClassesRootShort(), AppResources.Strings2.Cb(), _
                            AppResources.Strings2.HiveCurrentUserShort(), AppResources.Strings2.Cc(), _
                            AppResources.Strings2.HiveLocalMachineShort(), AppResources.Strings2.Cd(), AppResources.Strings2.HiveUsersShort()}
        Dim BaseKey() As Microsoft.Win32.RegistryKey = New Microsoft.Win32.RegistryKey() _
                {Microsoft.Win32.Registry.ClassesRoot, Microsoft.Win32.Registry.ClassesRoot, _
                Microsoft.Win32.Registry.CurrentUser, Microsoft.Win32.Registry.CurrentUser, _
                Microsoft.Win32.Registry.LocalMachine, Microsoft.Win32.Registry.LocalMachine, _
                Microsoft.Win32.Registry.Users, Microsoft.Win32.Registry.Users}

        For I As Integer = 0 To HKeyNames.Length - 1
            ' If the first few characters of the string are the same as the Key string,
            ' check to see if it is followed by a separator. If it is then this is a subkey
            ' so extract just the subkey name and HKey entry.
            If UCase(Left(KeyName, Len(HKeyNames(I)))) = HKeyNames(I) Then
                If Mid(KeyName, Len(HKeyNames(I)) + 1, 1) = AppResources.Strings2.BT() Then
                    HKey = BaseKey(I)

                    ' Drops the prefix and its separator, so NewName holds only the subkey
                    ' path below the hive.
                    KeyName = Mid(KeyName, Len(HKeyNames(I)) + 2)
                    NewName = KeyName

                    Exit For
                End If
            End If
        Next I
    End Sub

    Public Function ReadIniValue(ByVal IniPath As String, ByVal Section As String, _
            Optional ByVal Key As String = "", Optional ByVal _
            DefaultValue As String = "") As String
        Try
            ' The API writes into this preallocated buffer, so a longer value is cut to fit
            ' 4096 characters including the terminating null.
            Dim RetVal As String = New String(Chr(0), 4096)
            Dim Length As Integer

            ' If the user didn't pass in a value for the Key parameter then pass a null
            ' key name, which lists the section's keys. Otherwise read the given key.
            If Key = AppResources.Strings2.H() Then
                Length = GetPrivateProfileString(Section, Nothing, DefaultValue, RetVal, _
                        Len(RetVal), IniPath)
            Else
                Length = GetPrivateProfileString(Section, Key, DefaultValue, RetVal, _
                        Len(RetVal), IniPath)
            End If

            ' Length is the number of characters copied, not counting the terminating null.
            If Length Then
                Return Left(RetVal, Length)
            Else
                Return AppResources.Strings2.H()
            End If
        Catch ex As Exception
            Return AppResources.Strings2.H()
        End Try
    End Function
    Public Function WriteIniValue(ByVal IniPath As String, ByVal Section As String, ByVal Key As String, ByVal Value As String) As Boolean
        Try
            Dim Result As Integer

            ' If the user didn't pass in a value for the Key parameter then
            ' pass a null key name and value, which deletes the section. If no
            ' value was passed in then pass a null value, which deletes the key.
            ' Otherwise just write the key and it's associated value.

            If Key = AppResources.Strings2.H() Then
                Result = WritePrivateProfileString(Section, Nothing, Nothing, IniPath)
            ElseIf Value = AppResources.Strings2.H() Then
                Result = WritePrivateProfileString(Section, Key, Nothing, IniPath)
            Else
                Result = WritePrivateProfileString(Section, Key, Value, IniPath)
            End If

            ' The API returns nonzero on success.
            Return Result <> 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hive is matched case-insensitively against four names that all map to Strings2.Ce().
    ''' Anything else, including Nothing, maps to Strings2.CF().
    ''' </summary>
    Public Function NormalizeHive(ByVal Hive As String) As String
        Try
            Dim UpperHive As String = Hive.ToUpper()

            If UpperHive = AppResources.Strings2.Bh() OrElse UpperHive = AppResources.Strings2.BI() OrElse _
                    UpperHive = AppResources.Strings2.Bj() OrElse UpperHive = AppResources.Strings2.Bi() Then
                Return AppResources.Strings2.Ce()
            End If

            Return AppResources.Strings2.CF()
        Catch ex As Exception
            Return AppResources.Strings2.CF()
        End Try
    End Function

    ''' <summary>
    ''' Accepts the same four names as NormalizeHive plus Strings2.BK(), so a name can pass this
    ''' check yet normalize to Strings2.CF(). Keep the two lists in step.
    ''' </summary>
    Public Function IsHiveName(ByVal Hive As String) As Boolean
        Try
            Dim UpperHive As String = Hive.ToUpper()

            If UpperHive = AppResources.Strings2.Bh() OrElse UpperHive = AppResources.Strings2.BI() OrElse _
                    UpperHive = AppResources.Strings2.Bj() OrElse UpperHive = AppResources.Strings2.Bi() OrElse _
                    UpperHive = AppResources.Strings2.BK() Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only Strings2.Cf(), in any case, gives 0. Every other string gives 1, and Nothing gives
    ''' 0 through the catch.
    ''' </summary>
    Public Function ToFlag(ByVal Value As String) As Integer
        Try
            Dim UpperValue As String = Value.ToUpper()

            If UpperValue = AppResources.Strings2.Cf() Then
                Return 0
            End If

            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function ReadIniSection(ByVal IniPath As String, ByVal Section As String) As String
        Try
            Dim FileNum As Integer = 0
            Dim Line As String = AppResources.Strings2.H()
            Dim InSection As Boolean = CBool(AppResources.Strings2.H())
            Dim Result As String = AppResources.Strings2.H()

            FileNum = FreeFile()
            FileOpen(FileNum, IniPath, OpenMode.Input)

            Do While Not EOF(FileNum)
                Line = LineInput(FileNum)

                ' The whole line must equal the header after upper-casing, so a header with
                ' leading or trailing spaces is not found.
                If UCase(Line) = AppResources.Strings2.Bm() & UCase(Section) & AppResources.Strings2.IniSectionEnd() Then
                    InSection = True
                ElseIf Trim(Left(Line, 1)) = AppResources.Strings2.Bm() And Trim(Right(Line, 1)) = AppResources.Strings2.IniSectionEnd() Then
                    InSection = False
                ElseIf InSection Then
                    Result = Result & Line & AppResources.Strings2.CG()
                End If
            Loop

            FileClose(FileNum)

            ' Strips every trailing separator, including those from blank lines at the end of
            ' the section, then adds back exactly one. A section with no lines gets none.
            Do While Right(Result, 1) = AppResources.Strings2.CG()
                Result = Left(Result, Len(Result) - 1)
            Loop

            If Len(Result) > 0 Then Result &= AppResources.Strings2.CG()

            Return Result
        Catch ex As Exception
            Return AppResources.Strings2.H()
        End Try
    End Function

#Region "IDisposable Support"

    ''' <summary>
    ''' Called from IDisposable.Dispose.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.IsDisposed Then
            If disposing Then
            End If
        End If
        Me.IsDisposed = True
    End Sub

    ''' <summary>
    ''' Dispose's of object. Invokes Dispose(True).
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' This should be called if explicitly disposed
        Me.Dispose(True)
    End Sub

#End Region

End Class
