' Keeps a shared, name-sorted collection of records in memory and persists it to the XML file at
' BotConfig.GalleryFile. Each record has a date, a list of named on/off rules, and include and
' exclude word lists. Load reads each record element and passes it to AddRecordWithData. Save runs
' only when _changed is set, which in this file only the Record methods do; it moves the existing
' file to a timestamped backup and rewrites it from _records. Lookups scan values and compare
' names case-insensitively, while the SortedList keys on the name exactly as given. PointTable
' separately maps a numeric string key to a fixed pair of coordinates.
Option Strict On

Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Threading.Thread
Imports System.Xml


Public Class RecordStore
    ''' <summary>
    ''' Updated by FindRecord on a match. A failed lookup leaves it at its previous value even
    ''' though _selected is cleared.
    ''' </summary>
    Public Shared _selectedName As String = AppResources.Strings2.H
    ''' <summary>
    ''' Keyed by the exact name string, so Values enumerate in that key order. Save writes records
    ''' in this order, and every first-match scan below follows it.
    ''' </summary>
    Public Shared _records As New SortedList(Of String, Record)
    ''' <summary>
    ''' Set by FindRecord to the match, or to Nothing on a miss.
    ''' </summary>
    Public Shared _selected As Record
    ''' <summary>
    ''' Save skips writing entirely while this is False. Nothing in this file resets it after a
    ''' successful save.
    ''' </summary>
    Public Shared _changed As Boolean

    ''' <summary>
    ''' Returns the first record whose name matches ignoring case, and also makes it the current
    ''' selection. There is no Try here, so an exception from the comparison reaches the caller.
    ''' </summary>
    Public Shared Function FindRecord(ByVal recordName As String) As Record

        For Each recordTmp As Record In _records.Values
            If recordTmp.Name.ToUpper = recordName.ToUpper Then
                RecordStore._selected = recordTmp
                _selectedName = recordTmp.Name
                Return recordTmp
            End If
        Next
        ' Only _selected is cleared on a miss, so _selectedName can still name the previously
        ' found record.
        RecordStore._selected = Nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same case-insensitive comparison as FindRecord but changes no selection state.
    ''' </summary>
    Public Shared Function HasRecord(ByVal recordName As String) As Boolean

        For Each recordTmp As Record In _records.Values
            If recordTmp.Name.ToUpper = recordName.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns False, without adding anything or logging, when a name differing only in case
    ''' already exists. For example, adding "Cats" when "CATS" is stored returns False.
    ''' </summary>
    Public Shared Function AddRecord(ByVal recordName As String) As Boolean
        Try
            If recordName = AppResources.Strings2.H Then
                Log.Write(AppResources.Strings2.MsgEmptyRecordName)
                Return False
            End If
            For Each recordTmp As Record In _records.Values
                If recordTmp.Name.ToUpper = recordName.ToUpper Then
                    Return False
                End If
            Next
            Dim record As New Record
            record.Name = recordName
            ' Does not set _changed, so a new record alone does not make Save write the file.
            _records.Add(recordName, record)
            Return True
        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.A & ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike AddRecord, this does no case-insensitive duplicate scan. An exactly equal key makes
    ''' SortedList.Add throw, and that is turned into False. The rule and word items are copied one
    ''' by one into the new record's own lists, so callers can reuse or clear the lists they passed
    ''' in.
    ''' </summary>
    Public Shared Function AddRecordWithData(ByVal recordName As String, ByVal recordDate As Date, ByVal rules As List(Of Record.Rule), ByVal includeWords As List(Of String), ByVal excludeWords As List(Of String)) As Boolean
        Try
            Dim record As New Record
            record.Name = recordName
            record.Date = recordDate

            For Each rule As Record.Rule In rules
                record.Rules.Add(rule)
            Next
            For Each strMOnit As String In includeWords
                record.IncludeWords.Add(strMOnit)
            Next
            For Each strMIgnor As String In excludeWords
                record.ExcludeWords.Add(strMIgnor)
            Next
            ' The record is added last, so a failure here leaves _records unchanged.
            _records.Add(recordName, record)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a record that starts with exactly one rule. Duplicate handling is the same as
    ''' AddRecordWithData.
    ''' </summary>
    Public Shared Function AddRecordWithRule(ByVal recordName As String, ByVal recordDate As Date, ByVal ruleName As String, ByVal ruleEnabled As Boolean) As Boolean
        Try
            Dim record As New Record
            record.Name = recordName
            record.Date = recordDate

            Dim rule As New Record.Rule
            rule.Name = ruleName
            rule.Enabled = ruleEnabled

            record.Rules.Add(rule)
            _records.Add(recordName, record)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False when newName already matches any record, including the one being renamed. So
    ''' changing only the case, such as "abc" to "ABC", is refused.
    ''' </summary>
    Public Shared Function RenameRecord(ByVal recordName As String, ByVal newName As String) As Boolean
        Try
            ' This check runs first, so a refused rename leaves _records untouched.
            For Each recordTmp As Record In _records.Values
                If recordTmp.Name.ToUpper = newName.ToUpper Then
                    Return False
                End If
            Next

            For Each recordTmp As Record In _records.Values
                If recordTmp.Name.ToUpper = recordName.ToUpper Then
                    ' The key must be removed and re-added because SortedList keys cannot change.
                    ' The immediate Return ends the enumeration, which cannot continue after the
                    ' list has been modified.
                    _records.Remove(recordTmp.Name)
                    recordTmp.Name = newName
                    _records.Add(newName, recordTmp)
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes only the first case-insensitive match found from the highest index down, then
    ''' returns. _changed is left as it is.
    ''' </summary>
    Public Shared Function RemoveRecord(ByVal recordName As String) As Boolean
        Try
            ' Indexes Values from the end rather than enumerating it. The single removal is
            ' followed at once by Return.
            For i As Integer = _records.Values.Count - 1 To 0 Step -1
                Dim record As Record = _records.Values.Item(i)
                If record.Name.ToUpper = recordName.ToUpper Then
                    _records.Remove(record.Name)
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' CBool accepts "True", "False" or a numeric string; any other text throws, is logged, and
    ''' returns False. Every record whose name matches is updated, and True is returned even if none
    ''' matched.
    ''' </summary>
    Public Shared Function SetRuleEnabled(ByVal recordName As String, ByVal ruleName As String, ByVal enabledText As String) As Boolean
        Try
            For Each recordTmp As Record In _records.Values
                If recordTmp.Name.ToUpper = recordName.ToUpper Then
                    ' The Boolean result of UpsertRule is discarded, so a rejected rule name still
                    ' gives True here.
                    recordTmp.UpsertRule(ruleName, CBool(enabledText))
                End If
            Next
            ' Reached whether or not a record matched, so True does not mean a rule was changed.
            Return True
        Catch ex As Exception
            Log.Write(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True even when no record matches. Record.RemoveRule sets _changed only for records
    ''' that did match.
    ''' </summary>
    Public Shared Function RemoveRule(ByVal recordName As String, ByVal ruleName As String) As Boolean
        Try
            For Each recordTmp As Record In _records.Values
                If recordTmp.Name.ToUpper = recordName.ToUpper Then
                    recordTmp.RemoveRule(ruleName)
                End If
            Next
            Return True
        Catch ex As Exception
            Log.Write(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds records from the file to whatever is already in _records and does not set _changed. A
    ''' record whose exact name is already loaded is rejected by AddRecordWithData without any
    ''' message.
    ''' </summary>
    Public Shared Sub Load()

        Try
            Dim doc As New XmlDocument
            ' With no resolver, loading does not fetch external resources such as DTDs that the
            ' file refers to.
            doc.XmlResolver = Nothing
            Dim rulesTmp As New List(Of Record.Rule)

            ' A missing file is not an error: nothing is loaded and no message is shown.
            If Not File.Exists(BotConfig.GalleryFile) Then Return
            doc.Load(BotConfig.GalleryFile)

            For Each xnaTmp As XmlNode In doc.SelectNodes(AppResources.Strings2.Bb)
                ' The list is reused for each record element. Clearing it is safe because
                ' AddRecordWithData copies the rules into the new record.
                rulesTmp.Clear()

                Dim strMTmp As String = GetAttribute(xnaTmp, AppResources.Strings2.BC)
                If strMTmp = AppResources.Strings2.H Then
                    Continue For
                End If

                Dim dtMtmp As String = GetAttribute(xnaTmp, AppResources.Strings2.GalleryDateAttribute)
                ' Dates are written by Save with CStr and read back with IsDate and CDate, so both
                ' depend on the current culture. An unparsable date becomes the load time.
                If Not IsDate(dtMtmp) Then
                    dtMtmp = CStr(Date.Now)
                End If

                For Each XnaUnh As XmlNode In xnaTmp.SelectNodes(AppResources.Strings2.m)
                    ' Rule elements with fewer than two attributes are skipped entirely.
                    If XnaUnh.Attributes.Count <= 1 Then
                        Continue For
                    End If
                    Dim unhTmp As String = GetAttribute(XnaUnh, AppResources.Strings2.BC)
                    Dim unhAction As String = GetAttribute(XnaUnh, AppResources.Strings2.BD)

                    Dim unh As New Record.Rule
                    unh.Name = unhTmp
                    ' The action text is matched against a fixed set of values by IsTrueValue; any
                    ' other text, including a missing attribute, gives False.
                    unh.Enabled = IsTrueValue(unhAction)

                    rulesTmp.Add(unh)
                Next

                Dim includeWordsTmp As New List(Of String)
                For Each XnaOnit As XmlNode In xnaTmp.SelectNodes(AppResources.Strings2.GalleryTagElement)
                    ' Word elements without the name attribute are skipped, so a missing attribute
                    ' never adds an entry.
                    If CBool(HasAttribute(XnaOnit, AppResources.Strings2.BC)) Then
                        Dim tag As String = GetAttribute(XnaOnit, AppResources.Strings2.BC)
                        includeWordsTmp.Add(tag)
                    Else
                        Continue For
                    End If
                Next

                Dim excludeWordsTmp As New List(Of String)
                For Each XnaIgnor As XmlNode In xnaTmp.SelectNodes(AppResources.Strings2.BE)
                    If CBool(HasAttribute(XnaIgnor, AppResources.Strings2.BC)) Then
                        Dim ignor As String = GetAttribute(XnaIgnor, AppResources.Strings2.BC)
                        excludeWordsTmp.Add(ignor)
                    Else
                        Continue For
                    End If
                Next
                ' The Boolean result is ignored, so a record that fails to add is dropped without
                ' any message.
                AddRecordWithData(strMTmp, CDate(dtMtmp), rulesTmp, includeWordsTmp, excludeWordsTmp)
            Next

        Catch ex As Exception
            ' Records added before the failure stay in _records. The user is shown the message and
            ' it is also logged.
            MsgBox(AppResources.Strings2.MsgGalleryLoadFailed & ex.Message, MsgBoxStyle.Exclamation)
            Log.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True without touching the file when _changed is False. A failure after the backup
    ''' move leaves the previous data only in the backup file.
    ''' </summary>
    Public Shared Function Save() As Boolean
        Try
            If Not _changed Then
                Return True
            End If

            Dim strFileMonitorHistor As String
            ' The existing file is moved away rather than overwritten, which keeps one backup per
            ' save.
            If System.IO.File.Exists(BotConfig.GalleryFile) Then
                strFileMonitorHistor = Path.Combine(Path.GetDirectoryName(BotConfig.GalleryFile), (Path.GetFileNameWithoutExtension(BotConfig.GalleryFile) & AppResources.Strings2.ax & Date.Now.ToString(AppResources.Strings2.BF) & AppResources.Strings2.GalleryBackupExtension))

                If File.Exists(strFileMonitorHistor) Then
                    strFileMonitorHistor = Path.Combine(Path.GetDirectoryName(BotConfig.GalleryFile), (Path.GetFileNameWithoutExtension(BotConfig.GalleryFile) & AppResources.Strings2.ax & Date.Now.ToString(AppResources.Strings2.BackupTimestampFormat) & AppResources.Strings2.GalleryBackupExtension))
                    ' The first backup name is taken, so a second timestamp format is tried. Any
                    ' file already at that name is deleted, because File.Move throws when the
                    ' destination exists.
                    If File.Exists(strFileMonitorHistor) Then File.Delete(strFileMonitorHistor)
                End If
                ' File.Move fails if the file is locked. The exception goes to the Catch, and no
                ' new file is written.
                File.Move(BotConfig.GalleryFile, strFileMonitorHistor)

            End If
            ' Writes UTF-8 text indented by four spaces, overwriting any file that still exists at
            ' the path.
            Using xtrFileAllMonitors As New XmlTextWriter(BotConfig.GalleryFile, Encoding.UTF8) With {
                .Formatting = Formatting.Indented,
                .Indentation = 4
            }

            With xtrFileAllMonitors
                ' Passing False writes standalone="no" in the XML declaration.
                .WriteStartDocument(False)
                .WriteComment(BotConfig.GalleryFile)
                .WriteStartElement(AppResources.Strings2.Bg)

                For Each record As Record In _records.Values
                    .WriteStartElement(AppResources.Strings2.GalleryRecordElement)
                    .WriteAttributeString(AppResources.Strings2.BC, record.Name)
                    ' The date is written with CStr in the current culture, which Load expects to
                    ' parse with CDate.
                    .WriteAttributeString(AppResources.Strings2.GalleryDateAttribute, CStr(record.Date))


                    ' Only Name and Enabled are written for each rule; Rule.Value is not saved.
                    For Each unh As Record.Rule In record.Rules
                        .WriteStartElement(AppResources.Strings2.m)
                        .WriteAttributeString(AppResources.Strings2.BC, unh.Name)
                        .WriteAttributeString(AppResources.Strings2.BD, CStr(unh.Enabled))
                        .WriteEndElement()
                    Next

                    For Each strMOnit As String In record.IncludeWords
                        .WriteStartElement(AppResources.Strings2.GalleryTagElement)
                        .WriteAttributeString(AppResources.Strings2.BC, strMOnit)
                        .WriteEndElement()
                    Next

                    For Each strMIgnor As String In record.ExcludeWords
                        .WriteStartElement(AppResources.Strings2.BE)
                        .WriteAttributeString(AppResources.Strings2.BC, strMIgnor)
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                Next

                .WriteEndElement()
                .Flush()
                .Close()
            End With
            End Using

            Return True
        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.A & ex.Message, False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the attribute value, or AppResources.Strings2.H when it is absent. HasAttribute
    ''' matches names ignoring case, but the indexer lookup is exact. If only a differently cased
    ''' attribute exists, the indexer yields Nothing, and the resulting exception also returns H.
    ''' </summary>
    Private Shared Function GetAttribute(ByRef node As XmlNode, ByVal attributeName As String) As String
        Try
            If CBool(HasAttribute(node, attributeName)) Then
                Return node.Attributes(attributeName).Value
            End If
            Return AppResources.Strings2.H
        Catch ex As Exception
            Return AppResources.Strings2.H
        End Try
    End Function

    ''' <summary>
    ''' Returns the text "True" or "False" rather than a Boolean, which is why callers wrap it in
    ''' CBool. The name comparison ignores case.
    ''' </summary>
    Private Shared Function HasAttribute(ByRef node As XmlNode, ByVal attributeName As String) As String
        For Each item As XmlAttribute In node.Attributes
            If item.Name.ToUpper = attributeName.ToUpper Then
                Return CStr(True)
            End If
        Next
        Return CStr(False)
    End Function

    ''' <summary>
    ''' Upper-cases the value and compares it with six resource strings. The empty matching Case
    ''' falls through to the final Return True, and anything else returns False.
    ''' </summary>
    Private Shared Function IsTrueValue(ByVal value As String) As Boolean
        Select Case value.ToUpper
            Case AppResources.Strings2.Bh, AppResources.Strings2.BI, AppResources.Strings2.Bi, AppResources.Strings2.BJ, AppResources.Strings2.Bj, AppResources.Strings2.BK
            Case Else
                Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Holds one stored record. Its mutating methods set RecordStore._changed so that Save will
    ''' write the file.
    ''' </summary>
    Public Class Record
        Public Name As String
        Public [Date] As Date

        ''' <summary>
        ''' Each list is created with its record, so these are never Nothing for a new Record.
        ''' </summary>
        Property Rules As New List(Of Rule)
        Property IncludeWords As New List(Of String)
        Property ExcludeWords As New List(Of String)

        Public Overrides Function ToString() As String
            Return Name
        End Function

        ''' <summary>
        ''' Updates the first rule whose name matches ignoring case, or appends a new rule, so case
        ''' variants never create duplicates. It returns False only for a name equal to
        ''' AppResources.Strings2.H or on an exception.
        ''' </summary>
        Public Function UpsertRule(ByVal ruleName As String, ByVal ruleEnabled As Boolean) As Boolean
            Try
                If ruleName = AppResources.Strings2.H Then
                    Return False
                End If
                ' The loop returns on the first match, so a later duplicate rule would keep its
                ' old Enabled value.
                For Each unh As Record.Rule In Rules
                    If unh.Name.ToUpper = ruleName.ToUpper Then
                        unh.Enabled = ruleEnabled
                        RecordStore._changed = True
                        Return True
                    End If
                Next
                Dim unhTmp As New Record.Rule
                unhTmp.Name = ruleName
                unhTmp.Enabled = ruleEnabled
                Rules.Add(unhTmp)
                RecordStore._changed = True
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Removes every rule whose name matches ignoring case, then always returns True.
        ''' </summary>
        Public Function RemoveRule(ByVal ruleName As String) As Boolean
            ' Walking from the end keeps the remaining indices valid as items are removed.
            For i As Integer = Rules.Count - 1 To 0 Step -1
                Dim unh As Record.Rule = Rules(i)
                If unh.Name.ToUpper = ruleName.ToUpper Then
                    Rules.Remove(unh)
                End If
            Next
            ' Set even when no rule was removed, so Save will still rewrite the file.
            RecordStore._changed = True
            Return True
        End Function

        Public Function AddIncludeWord(ByVal word As String) As Boolean
            Try
                If word = AppResources.Strings2.H Then
                    Return False
                End If
                ' Contains is case-sensitive, so "x" and "X" can both be stored. _changed is
                ' set even when the word was already present.
                If Not IncludeWords.Contains(word) Then IncludeWords.Add(word)
                RecordStore._changed = True
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Follows the same rules as AddIncludeWord, applied to the exclude list.
        ''' </summary>
        Public Function AddExcludeWord(ByVal word As String) As Boolean
            Try
                If word = AppResources.Strings2.H Then
                    Return False
                End If
                If Not ExcludeWords.Contains(word) Then ExcludeWords.Add(word)
                RecordStore._changed = True
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' A named flag attached to a record; Load and Save use Name and Enabled.
        ''' </summary>
        Public Class Rule
            Property Name As String
            Property Value As String
            Property Enabled As Boolean
        End Class
    End Class
End Class
''' <summary>
''' A fixed lookup from an integer key to a Point. Dispose only marks the instance as disposed.
''' </summary>
Public Class PointTable
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' Parses key with CInt and outputs the stored point's Y and X. For example, "12" gives pointY
    ''' = 4 and pointX = 3. A non-numeric key or one not in the table throws before either output is
    ''' assigned, so both keep their incoming values; the error is logged and False is returned.
    ''' </summary>
    Public Function TryGetPoint(ByVal key As String, ByRef pointY As Integer, ByRef pointX As Integer) As Boolean
        Try
            Dim dictTmp As SortedDictionary(Of Integer, Point) = CreatePointTable()
            ' Builds a fresh table on every call and looks the key up twice.
            pointY = dictTmp.Item(CInt(key)).Y
            pointX = dictTmp.Item(CInt(key)).X
            Return True
        Catch ex As Exception
            Log.Write(AppResources.Strings2.MsgPointNotFound & ex.Message, False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns a new dictionary each time, so callers can change it without affecting later
    ''' lookups.
    ''' </summary>
    Public Function CreatePointTable() As SortedDictionary(Of Integer, Point)
        Dim dict As New SortedDictionary(Of Integer, Point)
        dict.Add(1, New Point(1, 1))
        dict.Add(2, New Point(1, 2))
        dict.Add(4, New Point(2, 2))
        dict.Add(6, New Point(2, 3))
        dict.Add(8, New Point(4, 2))
        dict.Add(9, New Point(3, 3))
        dict.Add(12, New Point(3, 4))
        dict.Add(16, New Point(4, 4))
        dict.Add(20, New Point(5, 4))
        dict.Add(25, New Point(5, 5))
        dict.Add(28, New Point(4, 7))
        dict.Add(30, New Point(5, 6))
        dict.Add(32, New Point(4, 8))
        dict.Add(35, New Point(5, 7))
        dict.Add(36, New Point(6, 6))
        dict.Add(42, New Point(6, 7))
        dict.Add(56, New Point(7, 8))

        Return dict
    End Function

    ''' <summary>
    ''' The disposing flag separates a call from Dispose (True) from any other caller. _disposed is
    ''' set after the check, so a repeated call does nothing further.
    ''' </summary>
    Protected Overridable Sub ReleaseResources(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing Then

            End If
        End If
        _disposed = True
    End Sub

    ''' <summary>
    ''' Calls ReleaseResources with True, which sets _disposed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ReleaseResources(True)


    End Sub


End Class
