''' <summary>
''' Raised when a configuration file cannot be used; the message names the file
''' </summary>
Public Class InvalidConfigurationFileException
   Inherits Exception

   ''' <summary>
   ''' Set only by the three-argument constructor; otherwise it stays Nothing, and Message then
   ''' begins with an empty name before the colon.
   ''' </summary>
   Private _fileName As String

   Public Sub New()
   End Sub

   Public Sub New(message As String)
      MyBase.New(message)
   End Sub

   Public Sub New(message As String, inner As Exception)
      MyBase.New(message, inner)
   End Sub

   Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub

   Public Sub New(message As String, inner As Exception, fileName As String)
      MyBase.New(message, inner)
      _fileName = fileName
   End Sub

   Public Overrides ReadOnly Property Message As String
      Get
         ' Prefixes the file name and two spaces, e.g. "a.bpf:  bad header".
         Return String.Format("{0}:  {1}", _fileName, MyBase.Message)
      End Get
   End Property
End Class
