Imports Microsoft.Win32
Imports DevExpress.XtraBars

''' <summary>
''' Keeps a most-recent-first list of file paths and mirrors it into a DevExpress BarListItem. It
''' can also store the list under HKEY_CURRENT_USER as the values "max" and File1..FileN. The
''' ListItemClick handler stays attached until Dispose.
''' </summary>
Public Class MRUMenuDX

    Implements IDisposable

#Region "Variables"
    Protected _recentFileBarListItem As BarListItem
    Protected _clickedHandler As ClickedHandler
    Protected _showClearMRUListItem As Boolean
    ''' <summary>
    ''' -1 is passed through as the image index of the clear-list item when no image is given.
    ''' </summary>
    Protected _imageIndex As Int32 = -1
#End Region

#Region "Properties"
    Protected _mruItemsList As List(Of MruMenuDXItem)
    ''' <summary>
    ''' Starts at 4. Init sets it to its maxEntries argument before a registry load, so that load
    ''' reads that many files unless the key stores its own "max".
    ''' </summary>
    Protected _maxEntries As Int32 = 4
    Protected _registryKeyName As String
    Protected _maxShortenPathLength As Int32 = 64
    Protected _lastFilePath As String = String.Empty
    Public ReadOnly Property LastFilePath As String
        Get
            ' Nothing cached yet, so fall back to My Documents. Cached paths end with a backslash,
            ' but this fallback does not.
            If _lastFilePath = String.Empty Then
                _lastFilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            End If
            Return _lastFilePath
        End Get
    End Property
#End Region

#Region "Subclassed Methods"

    Protected Sub New()
    End Sub

    ' Initialization routine for MRUMenuDX
    ' The minimum input parameter is the RecentFileBarListItem control.
    Public Sub New(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler)
        ' Without a registry key name nothing is loaded or saved, and the list lives only in
        ' memory.
        Init(recentFileBarListItem, clickedHandler, Nothing, False, 4, False)
    End Sub

    Public Sub New(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler, maxEntries As Int32)
        Init(recentFileBarListItem, clickedHandler, Nothing, False, maxEntries, False)
    End Sub

    Public Sub New(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler, registryKeyName As String)
        Init(recentFileBarListItem, clickedHandler, registryKeyName, True, 4, False)
    End Sub

    Public Sub New(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler, registryKeyName As String, maxEntries As Int32)
        Init(recentFileBarListItem, clickedHandler, registryKeyName, True, maxEntries, False)
    End Sub

    Public Sub New(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler, registryKeyName As String, maxEntries As Int32, showClearMRUListItem As Boolean, Optional imageIndex As Int32 = -1)
        Init(recentFileBarListItem, clickedHandler, registryKeyName, True, maxEntries, showClearMRUListItem, imageIndex)
    End Sub

    Public Sub New(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler, registryKeyName As String, loadFromRegistry As Boolean)
        Init(recentFileBarListItem, clickedHandler, registryKeyName, loadFromRegistry, 4, False)
    End Sub

    Public Sub New(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler, registryKeyName As String, loadFromRegistry As Boolean, maxEntries As Int32, showClearMRUListItem As Boolean, Optional imageIndex As Int32 = -1)
        Init(recentFileBarListItem, clickedHandler, registryKeyName, loadFromRegistry, maxEntries, showClearMRUListItem, imageIndex)
    End Sub

    ''' <summary>
    ''' Only recentFileBarListItem is checked. clickedHandler is stored as given and invoked on
    ''' every click on a file entry.
    ''' </summary>
    Protected Sub Init(ByVal recentFileBarListItem As BarListItem, clickedHandler As ClickedHandler, registryKeyName As String, loadFromRegistry As Boolean, maxEntries As Int32, showClearMRUListItem As Boolean, Optional imageIndex As Int32 = -1)
        If recentFileBarListItem Is Nothing Then
            Throw New ArgumentNullException("recentFileBarListItem")
        Else
            Me._recentFileBarListItem = recentFileBarListItem
        End If
        Me._clickedHandler = clickedHandler
        Me._showClearMRUListItem = showClearMRUListItem
        Me._imageIndex = imageIndex
        Me._mruItemsList = New List(Of MruMenuDXItem)
        Me._maxEntries = maxEntries
        If registryKeyName IsNot Nothing Then
            Me._registryKeyName = registryKeyName
            If loadFromRegistry Then
                Me.LoadMRUFromRegistry()
            End If
        End If

        ' Subscribe to the ListItemClick event for MRU menu list item selection
        AddHandler recentFileBarListItem.ListItemClick, New ListItemClickEventHandler(AddressOf OnClick)

        ' This runs after the registry load, so the maxEntries argument replaces any "max" value
        ' read from the key.
        Me._maxEntries = maxEntries
        While Me._mruItemsList.Count > Me._maxEntries
            Me.RemoveFile((Me._mruItemsList.Count - 1), False)
        End While
        ' Builds the menu strings once, because loading adds entries without refreshing the menu.
        Me.RefreshMRUMenuList()
    End Sub

#End Region 'Subclassed Methods

#Region "Destructors"

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Unhooking the click handler drops the reference the bar item holds to this instance. A
        ' second call does nothing.
        If Not Me.disposedValue Then
            If disposing Then
                ' Unsubscribe from the ListItemClick Event
                RemoveHandler _recentFileBarListItem.ListItemClick, New ListItemClickEventHandler(AddressOf OnClick)
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region 'Destructors

    ''' <summary>
    ''' e.Index counts the bar list strings. 0..Count-1 are files, and Count is the clear item that
    ''' RefreshMRUMenuList appends after them.
    ''' </summary>
    Protected Sub OnClick(ByVal sender As Object, e As DevExpress.XtraBars.ListItemClickEventArgs)

        ' If the clear list menu item was selected, clear the MRU list,
        ' and the BarItem and update the BarItem menu.
        If e.Index = _mruItemsList.Count Then
            RemoveAll()
            RefreshMRUMenuList()
        Else
            ' Passes the list position and the full path, not the shortened display text.
            Me._clickedHandler.Invoke(e.Index, _mruItemsList(e.Index).Filename)
        End If

    End Sub

#Region "Properties And Methods"
    ' Get the number of entries in the MRU list.
    Public ReadOnly Property NumEntries As Int32
        Get
            Return Me._mruItemsList.Count
        End Get
    End Property

    ' Get or set the maximum number of entries the MRU list can have.
    Public Property MaxEntries As Int32
        Get
            Return Me._maxEntries
        End Get
        Set(value As Int32)
            ' The allowed range is 4 to 16. 16 also bounds the File1..File16 values that
            ' SaveMRUToRegistry clears.
            If value > 16 Then
                Me._maxEntries = 16
            Else
                ' Lowering the limit drops the oldest entries from the end, without refreshing the
                ' menu.
                Me._maxEntries = CInt(IIf((value < 4), 4, value))
                ' Make sure the listbox isn't too big now.
                While Me._mruItemsList.Count > Me._maxEntries
                    ' Remove the oldest filename from the end of the list.
                    Me.RemoveFile((Me._mruItemsList.Count - 1), False)
                End While
            End If
        End Set
    End Property

    ' Get or set the maximum length of MRU menuitem name while shortening
    ' very long path names.
    Public Property MaxShortenPathLength As Int32
        Get
            Return Me._maxShortenPathLength
        End Get
        Set(value As Int32)
            ' Values below 16 become 16.
            Me._maxShortenPathLength = CInt(IIf((value < 16), 16, value))
        End Set
    End Property

    ' Refresh the MRU menu list with the current menu items.
    Private Sub RefreshMRUMenuList()
        ' The menu is rebuilt from scratch so the number prefixes always match list positions.
        Me._recentFileBarListItem.Strings.Clear()
        For index As Int32 = 0 To Me._mruItemsList.Count - 1
            Me._mruItemsList(index).UpdateDisplayName(index)
            Me._recentFileBarListItem.Strings.Add(_mruItemsList(index).EntryDisplayName)
        Next

        ' The clear item appears only when there is something to clear. Its index equals Count,
        ' which OnClick relies on.
        If Me._showClearMRUListItem AndAlso Me._mruItemsList.Count > 0 Then
            Me._recentFileBarListItem.Strings.Add(MLString.ml_string(72, "Clear Recent File List"))
            ' ItemLinks(Count) is the link just created for the clear item.
            CType(Me._recentFileBarListItem, BarCustomContainerItem).ItemLinks(Me._mruItemsList.Count).ImageIndex = Me._imageIndex
        End If
    End Sub

    ' Set a new "first" file (by moving the rest down).
    Public Sub SetFirstFile(number As Int32)
        ' Index 0 is already first. Out-of-range numbers and single-entry lists leave everything
        ' unchanged.
        If number > 0 AndAlso Me._mruItemsList.Count > 1 AndAlso number < Me._mruItemsList.Count Then
            Dim mruItem As MruMenuDXItem = Me._mruItemsList(number)
            Me._mruItemsList.RemoveAt(number)
            Me._mruItemsList.Insert(0, mruItem)
            Me.RefreshMRUMenuList()
        End If
    End Sub

    ' Find which filename number in the list box corresponds
    ' to a particular file name. Returns -1 if not found.
    Public Function FindFilenameNumber(filename As String) As Int32
        If filename Is Nothing Then
            Throw New ArgumentNullException("filename")
        End If
        If filename.Length = 0 Then
            Throw New ArgumentException(MLString.ml_string(196, "No file selected"), "filename")
        End If

        ' The loop does not stop at a hit, so with duplicates the last matching index wins.
        ' Matching ignores case under the current culture.
        Dim match As Int32 = -1
        If Me._mruItemsList.Count > 0 Then
            For index As Int32 = 0 To Me._mruItemsList.Count - 1
                If String.Compare(Me._mruItemsList(index).Filename, filename, StringComparison.CurrentCultureIgnoreCase) = 0 Then
                    match = index
                End If
            Next
        End If

        Return match
    End Function

    ' Shorten a pathname that is longer than the specified length.
    ' The general pattern of a shortened pathname will be:
    ' C:\Parent\...\File.ext
    Public Shared Function ShortenPathname(pathname As String, maxLength As Int32) As String

        Dim shortName As String
        If pathname.Length <= maxLength Then
            shortName = pathname
        Else
            ' Pathname is longer than the specified maximum length.

            ' Get just the pathname's root.
            Dim root As String = System.IO.Path.GetPathRoot(pathname)
            ' Drive roots such as "C:\" already end in a separator. Longer roots, such as a UNC
            ' share, come back without one and get it here.
            If root.Length > 3 Then
                root += System.IO.Path.DirectorySeparatorChar
            End If

            ' Break the remainder of the pathname into its component directories.
            Dim elements As String()
            Dim index As Int32
            ' Splits on both separator characters, but the shortened result is rebuilt with
            ' backslashes.
            elements = (pathname.Substring(root.Length)).Split(New Char() {System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar})
            index = elements.GetLength(0) - 1

            ' If there is only one component, use the check the length and return either
            ' the truncated path or the original.
            If elements.GetLength(0) = 1 Then
                ' Names of five characters or fewer are returned whole, even when longer than
                ' maxLength.
                If elements(0).Length > 5 Then
                    If (root.Length + 6) >= maxLength Then
                        shortName = String.Format("{0}{1}...", root, elements(0).Substring(0, 3))
                    Else
                        ' Example: "C:\averylongname.txt" with maxLength 10 keeps the first 7
                        ' characters plus "...", giving "C:\aver...".
                        shortName = String.Format("{0}...", pathname.Substring(0, (maxLength - 3)))
                    End If
                Else
                    shortName = pathname
                End If
            Else

                ' Check if the truncated length satisfies the maximum length allowed.
                Dim name As String = pathname
                ' The smallest possible form is root + "...\" + file name. If even that is too
                ' long, the file name itself is cut.
                Dim len As Int32 = root.Length + 4 + elements(index).Length

                ' NOTE: At this point the root and the last element of the directory path
                ' are preserved.
                If len > maxLength Then

                    ' The root and the last element of the directory path
                    ' are preserved, the path is truncated by the first element.
                    Dim left As Int32
                    root += "...\"

                    ' If the truncated filename is still too long, a substring of
                    ' the filename is copied in.
                    left = elements(index).Length
                    If left < 6 Then
                        name = root + elements(index)
                    Else
                        ' Example: root becomes "C:\...\" (7 characters), maxLength is 16, and the
                        ' file name has 21 characters. left = 16 - 7 - 3 = 6, giving 7 + 6 + 3 =
                        ' 16 characters. When fewer than 6 would remain, 3 are kept regardless of
                        ' maxLength.
                        If (root.Length + 6) >= maxLength Then
                            left = 3
                        Else
                            left = (maxLength - root.Length - 3)
                        End If
                        name = String.Format("{0}{1}...", root, elements(index).Substring(0, left))
                    End If
                    shortName = name
                    Return shortName
                End If
                ' Exactly one directory plus the file name: the directory becomes "...", e.g.
                ' "C:\...\file.txt".
                If elements.GetLength(0) = 2 Then
                    ' Only directory part left to truncate.
                    shortName = String.Format("{0}...\{1}", root, elements(1))
                Else

                    ' The list of directories is now truncated by the largest
                    ' directory at the beginning of the list.
                    Dim diff As Int32 = 0
                    Dim longest As Int32 = 0
                    ' The range stops before index, so only directories can count as the longest
                    ' element. Strict > keeps the first of equal-length elements.
                    For i = 0 To index - 1

                        If elements(i).Length > diff Then
                            longest = i
                            diff = elements(i).Length
                        End If
                    Next 'i
                    ' Estimated length after replacing the longest element with "..." (3
                    ' characters).
                    len = (pathname.Length - diff) + 3
                    Dim start As Int32 = longest + 1

                    ' Continue preserving the root and the last element of the
                    ' directory path. Now truncate the largest directory
                    ' in the list so far, at the beginning of the path.
                    While len > maxLength
                        If longest > 0 Then
                            longest -= 1
                            len -= (elements(longest).Length - 1)
                        End If
                        If len <= maxLength Then
                            Exit While
                        End If
                        If start < index Then
                            start += 1
                            len -= (elements(start).Length - 1)
                        End If
                        If (longest = 0) AndAlso (start = index) Then
                            Exit While
                        End If
                    End While

                    ' Recreate the shortened pathname and return it to sender.
                    For i As Int32 = 0 To longest - 1
                        root += String.Format("{0}\", elements(i))
                    Next 'i
                    root += "...\"
                    For i = start To index - 1
                        root += String.Format("{0}\", elements(i))
                    Next 'i
                    shortName = root + elements(index)
                End If
            End If
        End If

        Return shortName
    End Function

    ''' <summary>
    ''' GetFullPath puts the name in the same form as the stored full paths, so duplicates are
    ''' found. It throws on an empty or invalid path.
    ''' </summary>
    Public Sub AddFile(filename As String, refreshMRUMenu As Boolean)
        ' Make sure the filename is properly formatted (same as all the others in the _mruItemsList).
        Dim fullFilename As String = System.IO.Path.GetFullPath(filename)

        ' Shorten fullFilename to the maximum length, and use this in our MRU menu list.
        AddFile(fullFilename, ShortenPathname(fullFilename, Me._maxShortenPathLength), refreshMRUMenu)
    End Sub

    ' Add an entry to the MRU list, removing earlier instances and it it is already there.
    ' Also add the entry to the MRU menu list.
    Public Sub AddFile(filename As String, entryname As String, refreshMRUMenu As Boolean)
        If filename Is Nothing Then
            Throw New ArgumentNullException("filename")
        End If
        If filename.Length = 0 Then
            Throw New ArgumentException(MLString.ml_string(196, "No file selected"), "filename")
        End If

        Dim found As Boolean = False ' did we find filename in MRUItemsList
        If Me._mruItemsList.Count > 0 Then
            ' First see if it is already in the _mruItemsList.
            For index As Int32 = 0 To Me._mruItemsList.Count - 1
                If String.Compare(Me._mruItemsList(index).Filename, filename, StringComparison.CurrentCultureIgnoreCase) = 0 Then
                    ' The fullfileName is already present in the _mruItemsList. 
                    ' Move this _mruItemsList entry to the top.
                    Me.SetFirstFile(index)
                    found = True
                End If
            Next
        End If

        ' If we didn't find it, insert it in the _mruItemsList.
        If Not found Then
            ' If current _mruItemsList is already too long, remove the last entry.
            If Me._mruItemsList.Count >= Me._maxEntries Then
                ' Drops the oldest entry to make room before the new one goes on top.
                Me._mruItemsList.RemoveAt((Me._mruItemsList.Count - 1))
            End If

            ' Add this at the top of the _mruItemsList of filenames in the File menu.
            Dim mruItem As New MruMenuDXItem(entryname, filename)

            ' Cache the last file path.
            Me._lastFilePath = System.IO.Path.GetDirectoryName(filename)
            ' Stored with a trailing backslash so a file name can be appended directly.
            If Right(Me._lastFilePath, 1) <> "\" Then
                Me._lastFilePath = String.Format("{0}\", Me._lastFilePath)
            End If

            ' The entry name is kept as given. The number prefix is added later by
            ' RefreshMRUMenuList.
            Me._mruItemsList.Insert(0, mruItem)
        End If

        ' Update the MRU _mruItemsList menu in the File menu.
        If refreshMRUMenu Then
            Me.RefreshMRUMenuList()
        End If
    End Sub

    ' Remove an entry from the MRU list and the MRU menu list.
    ' Ignore errors.
    Public Overloads Sub RemoveFile(number As Integer, refreshMRUList As Boolean)
        ' Out-of-range numbers are ignored, including -1 from FindFilenameNumber.
        If number >= 0 AndAlso number < Me._mruItemsList.Count Then
            Me._mruItemsList.RemoveAt(number)

            ' Update the MRU _mruItemsList menu in the File menu.
            If refreshMRUList Then
                Me.RefreshMRUMenuList()
            End If
        End If
    End Sub

    ' Remove an entry from the MRU list and the MRU menu list.
    ' Ignore errors.
    Public Overloads Sub RemoveFile(filename As String, refreshMRUList As Boolean)
        ' First see if it is already in the _mruItemsList.
        If Me._mruItemsList.Count > 0 Then
            ' FindFilenameNumber throws for a null or empty name, but it is only reached when the
            ' list has entries.
            RemoveFile(Me.FindFilenameNumber(filename), refreshMRUList)
        End If
    End Sub

    ' Remove all MRU List entries and all MRUMenu list entries.
    Public Sub RemoveAll()
        ' Also removes the clear-list item from the bar. On an empty list the bar strings are left
        ' as they are.
        If Me._mruItemsList.Count > 0 Then
            Me._mruItemsList.Clear()
            Me._recentFileBarListItem.Strings.Clear()
        End If
    End Sub

    ' This is the 'private' registry name (i.e., the part under HKEY_CURRENT_USER)
    Public Property RegistryKeyName As String
        Get
            Return Me._registryKeyName
        End Get
        Set(value As String)
            ' Blank or whitespace-only names become Nothing, which turns loading and saving into
            ' no-ops.
            Me._registryKeyName = value.Trim
            If Me._registryKeyName.Length = 0 Then
                Me._registryKeyName = Nothing
            End If
        End Set
    End Property

    ' Set the registry key name and load the MRU list from the registry.
    ' This discards any current MRU menu and list contents.
    Public Overloads Sub LoadMRUFromRegistry(keyName As String)
        Me.RegistryKeyName = keyName
        Me.LoadMRUFromRegistry()
    End Sub

    ' Load the MRU list from the registry.
    ' This discards any current MRU menu and list contents.
    Public Overloads Sub LoadMRUFromRegistry()
        If Me._registryKeyName IsNot Nothing Then
            ' Remove the current menu and list contents.
            Me.RemoveAll()

            ' Try to open the key.
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Me._registryKeyName)
            If key IsNot Nothing Then
                ' Get the maximum number of entries.
                Me._maxEntries = CType(key.GetValue("max", Me._maxEntries), Integer)

                ' Reads from the highest number down and inserts each at the top, so File1, the
                ' most recent file, ends up first.
                For index As Int32 = Me._maxEntries To 1 Step -1
                    Dim filename As String = CType(key.GetValue(String.Format("File{0}", index)), String)
                    If filename IsNot Nothing Then
                        If index = 1 Then
                            ' Cache the filepath of the last file.
                            Me._lastFilePath = System.IO.Path.GetDirectoryName(filename)
                            If Right(Me._lastFilePath, 1) <> "\" Then
                                Me._lastFilePath = String.Format("{0}\", Me._lastFilePath)
                            End If
                        End If
                        ' Each path goes through GetFullPath and is shortened with the current
                        ' MaxShortenPathLength. The menu strings are not rebuilt here.
                        Me.AddFile(filename, False)
                    End If
                Next

                ' Close the key.
                key.Close()
            End If
        End If
    End Sub

    ' Set the registry key name and save the MRU list to the registry.
    ' Regardless of the registry key's previous content, we erase any MRU
    ' entry past MRUListLength in the registry.
    Public Overloads Sub SaveMRUToRegistry(keyName As String)
        Me.RegistryKeyName = keyName
        Me.SaveMRUToRegistry()
    End Sub

    ' Save the MRU list to the registry. Regardless of the registry key's
    ' previous content, we erase any MRU entry past MRUListLength in the registry.
    Public Overloads Sub SaveMRUToRegistry()
        If Me._registryKeyName IsNot Nothing Then
            ' Create or update the key.
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(Me._registryKeyName)
            If key IsNot Nothing Then
                ' Save the maximum number of entries.
                key.SetValue("max", Me._maxEntries)


                ' Save the individual entries.
                Dim file_num As Int32 = 1
                For Each mruItem As MruMenuDXItem In Me._mruItemsList
                    key.SetValue(String.Format("File{0}", file_num), mruItem.Filename)
                    file_num += 1

                Next 'mruItem

                ' Erase any unused entries.
                While file_num <= 16
                    key.DeleteValue(String.Format("File{0}", file_num), False)
                    file_num += 1
                End While

                ' Close the key.
                key.Close()
            End If
        End If
    End Sub
#End Region 'Properties and Methods

#Region "MruMenuDXItem Class"

    ''' <summary>
    ''' One list entry holds three things: the full path used for matching and saving, the shortened
    ''' entry name, and the numbered menu text.
    ''' </summary>
    Public Class MruMenuDXItem
        Private _entryName As String
        Private _entryDisplayName As String

        Public ReadOnly Property EntryDisplayName As String
            Get
                Return Me._entryDisplayName
            End Get
        End Property

        Protected _fileName As String = String.Empty
        Public ReadOnly Property Filename As String
            Get
                Return Me._fileName
            End Get
        End Property

        Protected Sub New()
            ' This is protected to disallow instantiation without parameters.
        End Sub
        Public Sub New(entryName As String, filename As String)
            Me._entryName = entryName
            Me._fileName = filename
        End Sub

        Public Sub UpdateDisplayName(number As Int32)
            ' The display text is recomputed on every refresh because it depends on the entry's
            ' current position.
            Me._entryDisplayName = MruMenuDXItem.FixupEntryname(number, Me._entryName)
        End Sub

        Protected Shared Function FixupEntryname(number As Int32, entryName As String) As String
            ' Positions 0..8 get "&1".."&9" as keyboard accelerators, and position 9 gets "1&0"
            ' (accelerator 0). Later positions get a plain number, so position 10 shows "11
            ' name".
            If number < 9 Then
                Return String.Format("&{0}  {1}", (number + 1), entryName)
            Else
                If number = 9 Then
                    Return String.Format("1&0  {0}", entryName)
                End If
                Return (CStr(number + 1) & "  " & entryName)
            End If
        End Function

    End Class
#End Region 'MruMenuDXItem Class

#Region "Delegate declarations"

    ''' <summary>
    ''' number is the list position, with 0 being the most recent file.
    ''' </summary>
    Public Delegate Sub ClickedHandler(number As Int32, filename As String)

#End Region 'Delegate declarations
End Class
