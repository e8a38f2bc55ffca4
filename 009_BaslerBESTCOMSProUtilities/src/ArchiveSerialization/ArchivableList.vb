' Saves the list to an Archive as a 16-bit count followed by each element, or, when loading, reads
' that count and appends that many elements; T must be a type that the archive's generic Write and
' Read handle.
Imports System.Runtime.CompilerServices
Imports Basler.TracerX

Namespace ArchiveSerialization
   ''' <summary>
   ''' Serializes to file
   ''' </summary>
   ''' <typeparam name="T"></typeparam>
   <DebuggerDisplay("Count: {Count}")>
   Public Class ArchivableList(Of T)
      Inherits List(Of T)

      Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Utilities.ArchivableList")

      Public Sub New()
      End Sub

      Public Sub New(capacity As Integer)
         MyBase.New(capacity)
      End Sub

      Public Sub New(collection As IEnumerable(Of T))
         MyBase.New(collection)
      End Sub

#Region "Export"

      Public Sub Serialize(ByVal ar As Archive)
         Dim n As Integer

         If ar.IsStoring() Then
            ' CShort throws OverflowException if the list holds more than 32767 items.
            ar.Write(CShort(Me.Count))

            For n = 0 To Me.Count - 1
               ar.Write(Of T)(MyBase.Item(n))
            Next

         Else
            Dim Cnt As Short
            ar.Read(Cnt)

            For a As Integer = 1 To Cnt
               ' Read items are appended after any existing ones, and a count of zero or below
               ' reads nothing.
               Me.Add(ar.Read(Of T)())
            Next

         End If

      End Sub
#End Region

   End Class
End Namespace
