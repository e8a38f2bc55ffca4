' Holds user-defined setting names keyed by name and reads or writes them through an Archive,
' together with which ones are selected and whether selected ones are hidden. On store, Serialize
' writes a collection version, the count, each UserDefinition's own versioned name and
' description, then the positions of selected entries, then the hide flag. On load it rebuilds the
' dictionary and maps each saved position back to a name through a temporary position table.
' Because selection is stored by position, the order used to write definitions and the order used
' to write selected positions must match. VersionException is the error ConfigFile throws for a
' file version newer than it supports.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

Friend NotInheritable Class UserDefinitions
   Implements IArchiveSerialization, IUserDefinitionCollection

#Region "Member Data"
   Private Const CURRENT_USERDEFS_VERSION As Int16 = 2
   Private ReadOnly _list As New Dictionary(Of String, IUserDefinition)
   Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.UserDefinitions")
#End Region

   Public Overrides Function ToString() As String
      Dim ret As String = String.Empty
      For Each def In _list
         If String.IsNullOrWhiteSpace(ret) = False Then
            ret += ", "
         End If
         ret += def.Value.Name
      Next
      Return ret
   End Function

   Friend Sub Clear()
      _list.Clear()
   End Sub

   ''' <summary>Adds a definition, or replaces the one of its name.</summary>
   Friend Sub Add(def As IUserDefinition)
      ' The indexer replaces an existing entry of the same name, where Dictionary.Add would throw.
      _list(def.Name) = def
   End Sub

   Friend Sub Merge(defs As UserDefinitions)
      ' Clearing first leaves exactly the entries and hide flag of defs, and Add cannot then hit a
      ' duplicate key because the source keys are already unique.
      Me.Clear()
      HideSelectedDefinitions = defs.HideSelectedDefinitions
      For Each def In defs._list
         _list.Add(def.Key, def.Value)
      Next
   End Sub

   'User Defined Settings configure style - Bug 9180
   Friend Overloads Function ToString(defs As IEnumerable(Of Int16)) As String Implements IUserDefinitionCollection.ToString
      Dim ret As String = String.Empty
      For Each def In defs
         ' Each value is a position in the value enumeration; a value at or beyond Count is
         ' skipped without error.
         If def < _list.Count Then

            If String.IsNullOrWhiteSpace(ret) = False Then
               ret += ", "
            End If
            ret += _list.Values.ElementAt(def).Name
         End If
      Next
      Return ret
   End Function

   Friend Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize
      Using log.VerboseCall
         If ar.IsStoring Then
            ar.Write(CURRENT_USERDEFS_VERSION)
            ar.Write(_list.Values.Count)
            For Each def As UserDefinition In _list.Values
               def.Serialize(ar)
            Next
            ' The count is written before the indexes so the reader knows how many Int32 positions
            ' follow.
            Dim NumSelected As Integer = _list.Values.Where(Function(def) def.IsSelected).Select(Function(def) def).Count
            ar.Write(NumSelected)

            ' Positions are taken in the same order the definitions were just written, so position
            ' N on load names the Nth definition read. For example, with three definitions where
            ' the second and third are selected, this writes 1 then 2 after the count 2.
            For index = 0 To _list.Count - 1 'Because it's all or none, index is unique and can be the value of the selected items - Bug 9180
               If _list.Values.ElementAt(index).IsSelected = True Then
                  ar.Write(index)
               End If
            Next

            'Get the Value of Visibility. Bug 9180
            ar.Write(Convert.ToInt32(HideSelectedDefinitions))
         Else
            Dim version As Int16
            ar.Read(version)
            Dim count As Integer
            ar.Read(count)
            ' Maps file position to name. A name already in the list is skipped and its position
            ' gets no entry, so a saved selection pointing at it is ignored; ConfigFile clears the
            ' collection before loading for this reason.
            Dim indexDictionary As New Dictionary(Of Integer, String)
            For position = 0 To count - 1
               Dim def As New UserDefinition
               def.Serialize(ar)
               If _list.ContainsKey(def.Name) = False Then
                  _list(def.Name) = def
                  indexDictionary.Add(position, def.Name)
               End If
            Next

            'Read the index and select each selected item - Bug 9180
            Dim numSavedDefinitions As Integer
            ar.Read(numSavedDefinitions)
            Dim savedIndex As Integer
            For i = 0 To numSavedDefinitions - 1
               ar.Read(savedIndex)
               Dim name As String = String.Empty
               If indexDictionary.TryGetValue(savedIndex, name) Then
                  _list(name).IsSelected = True
               End If
            Next
            ' The hide flag exists only from collection version 2; an older file leaves
            ' HideSelectedDefinitions unchanged.
            If version >= 2 Then
               Dim visibility As Integer
               ar.Read(visibility)
               HideSelectedDefinitions = visibility <> 0
            End If
         End If
      End Using
   End Sub

   Public Function GetEnumerator() As IEnumerator(Of IUserDefinition) Implements IEnumerable(Of IUserDefinition).GetEnumerator
      Return _list.Values.GetEnumerator()
   End Function

   Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return _list.Values.GetEnumerator()
   End Function

   Public Property HideSelectedDefinitions As Boolean
End Class

Friend NotInheritable Class UserDefinition
   Implements IArchiveSerialization, IUserDefinition

   Private Const CURRENT_USERDEFS_ENTRY_VERSION As Int16 = 1
   Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.UserDefinition")

   Public Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize
      If ar.IsStoring Then
         ' The entry version is written first; the reader reads it but does not branch on it.
         ar.Write(CURRENT_USERDEFS_ENTRY_VERSION)
         ar.Write(Name)
         ar.Write(Description)
      Else
         Dim version As Int16
         ar.Read(version)
         ar.Read(Name)
         ar.Read(Description)
      End If
   End Sub

   Public Property Name As String Implements IUserDefinition.Name
   Public Property Description As String Implements IUserDefinition.Description

   ''' <summary>
   ''' Indicates whether this user-defined setting is selected on the Settings tab
   ''' </summary>
   Public Property IsSelected As Boolean Implements IUserDefinition.IsSelected
End Class

Friend Class VersionException
   Inherits SystemException

   Private Sub New()
   End Sub
   Public Sub New(message As String)
      MyBase.New(message)
   End Sub
   Public Sub New(message As String, innerException As Exception)
      MyBase.New(message, innerException)
   End Sub
   Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub
End Class
