Imports System.IO
Imports System.Linq
Imports Basler.BESTCOMSPro.ccTool.App

<Serializable>
Public Class BlockHelpCollection
	Implements IDisposable

	Private Const NOT_AVAILABLE_HTML As String = "NotAvailable.htm"
	Private Const NOT_AVAILABLE_PDF As String = "NotAvailable.pdf"
	Private Const DEFAULT_CULTURE As String = "en"

	Private _blockHelpFiles As New Dictionary(Of String, BlockHelpItem)
	Private _basePath As String
	Private _baseDevicePath As String

	Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BestcomsPro.MainLibrary.BlockHelpCollection")

	Public Sub Initialize(app As IApplication)
		Me.Initialize(My.Application.Info.DirectoryPath, app.ProductInfo.ControllerType)
	End Sub

	Public Function FindHTML(block As IBlock) As String

		' Try user-selected culture
		Dim helpFileName = Me.GetHelpFileName(block.BlockName, block.Version, block.Revision, Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName)
		' The fallback order is the current UI language, then "en", then NotAvailable.htm. Only
		' "en" and drawings fall back to earlier versions, so any other language needs an exact
		' version match.
		If String.IsNullOrEmpty(helpFileName) Then
			' Could not find files for user-selected culture. Default to English.
			helpFileName = Me.GetHelpFileName(block.BlockName, block.Version, block.Revision, DEFAULT_CULTURE)
		End If

		' If file still not found, look for "help not available" file
		If String.IsNullOrEmpty(helpFileName) Then
			' This path is returned without checking that the file exists.
			helpFileName = String.Format("{0}\Help\{1}", _basePath, NOT_AVAILABLE_HTML)
		End If

		Return helpFileName
	End Function

	''' <summary>
	''' Keys use the folder name exactly as found on disk and compare case-sensitively. Only a
	''' folder named exactly "Drawing" is found here, and culture folders must be named by the
	''' two-letter code.
	''' </summary>
	Public Function FindPDF(block As IBlock) As String

		' Look for the drawing
		Dim helpFileName = Me.GetHelpFileName(block.BlockName, block.Version, block.Revision, "Drawing")

		' If file not found, look for "drawing not available" file
		If String.IsNullOrEmpty(helpFileName) Then
			helpFileName = String.Format("{0}\Help\{1}", _basePath, NOT_AVAILABLE_PDF)
		End If

		Return helpFileName
	End Function

	Private Sub Initialize(basePath As String, deviceName As String)

		Using log.VerboseCall()

			' Get the device directory containing the help and drawing subdirectories
			Dim devicePath As New DirectoryInfo(String.Format("{0}\Help\{1}", basePath, deviceName))
			_basePath = basePath
			_baseDevicePath = devicePath.FullName

			' Without a device folder the collection stays empty, and every lookup returns the
			' not-available file.
			If devicePath.Exists Then
				' Get all the subdirectories ("help" and "drawing")
				For Each cultureOrDrawingDir In devicePath.GetDirectories
					' If this is the drawings directory, search for PDFs; otherwise search for HTML
					Dim searchPattern = "*.htm"
					If cultureOrDrawingDir.Name.ToUpper.Equals("DRAWING") Then
						searchPattern = "*.pdf"
					End If

					' Get all help or drawing files and add to dictionary
					For Each fileName As String In Directory.GetFiles(String.Format("{0}\{1}", devicePath.FullName, cultureOrDrawingDir.Name), searchPattern, SearchOption.AllDirectories)
						' Parse the file name
						Dim helpFile As BlockHelpFile = ParseFileName(fileName, cultureOrDrawingDir.Name)

						' Lookup the block
						Dim blockHelpItem As BlockHelpItem = Nothing
						' Files from all folders and versions of one block merge into one item.
						If Not _blockHelpFiles.TryGetValue(helpFile.BlockName, blockHelpItem) Then
							blockHelpItem = New BlockHelpItem With {
								.BlockName = helpFile.BlockName
							}
						End If

						' Add the file to the block
						blockHelpItem.Add(helpFile.Version, helpFile.Revision, fileName, cultureOrDrawingDir.Name)

						' Add the block back into the collection
						_blockHelpFiles.Item(helpFile.BlockName) = blockHelpItem
					Next
				Next
			End If

		End Using

	End Sub

	Private Function GetHelpFileName(blockName As String, blockVersion As Integer, blockRevision As Integer, blockType As String) As String

		Dim result As String = String.Empty
		' The name is cut at the first "#" after position 0, e.g. "ABC#2" looks up "ABC". Keys are
		' stored upper-case, so only upper-case block names can match.
		Dim index As Integer = blockName.IndexOf("#")
		Dim blockNameLookup As String = blockName
		If index > 0 Then
			blockNameLookup = Left(blockNameLookup, index)
		End If
		Dim helpFile As BlockHelpItem = Nothing

		If _blockHelpFiles.TryGetValue(blockNameLookup, helpFile) Then
			result = helpFile.GetFileNameAndPath(blockVersion, blockRevision, blockType)
		End If

		Return result

	End Function

	Private Shared Function ParseFileName(fileName As String, fileType As String) As BlockHelpFile

		' For example, "ver2.1\PID_SUMMARY.htm" gives block "PID", version 2, revision 1. Paths
		' without "\ver" count as version 1.0.
		Dim blockName As String = Path.GetFileNameWithoutExtension(fileName).ToUpper
		Dim version As Integer = 1
		Dim revision As Integer = 0

		' Remove _summary to stay consistent with existing code
		If (blockName.Contains("_SUMMARY")) Then
			blockName = blockName.Replace("_SUMMARY", String.Empty)
		End If

		' Look for version in subdirectory
		If (fileName.Contains("\ver")) Then

			' Get subdirectory containing the version number
			Dim versionDir As String = Path.GetDirectoryName(fileName)
			Dim sdirs = versionDir.Split(New [Char]() {"\"c})
			Dim verDir As String = sdirs.Select(Function(part) part).LastOrDefault
			If (Not String.IsNullOrEmpty(verDir)) Then

				' Parse the directory containing the version number
				Dim verDigits = verDir.Split(New String() {"."}, StringSplitOptions.None)
				If (verDigits.Count > 1) Then
					' The version comes from the file's parent folder, with its first three
					' characters dropped. "ver3.0.1" gives 3.0, and a folder without a dot stays
					' 1.0. Non-numeric parts or a name shorter than three characters throw.
					version = CInt(verDigits(0).Substring(3)) ' Remove "ver" from version number
					revision = CInt(verDigits(1))
				End If
			End If
		End If

		' Create and return the help file object
		Dim helpFile As New BlockHelpFile With {
			.BlockName = blockName,
			.Version = version,
			.Revision = revision
		}

		Return helpFile

	End Function

#Region "IDisposable Support"

	Private disposedValue As Boolean ' To detect redundant calls

	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
				If _blockHelpFiles IsNot Nothing Then
					_blockHelpFiles.Clear()
					' After Dispose the dictionary is Nothing, so the Find methods throw
					' NullReferenceException.
					_blockHelpFiles = Nothing
				End If
			End If
		End If
		Me.disposedValue = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

#End Region

	Private Class BlockHelpItem

		Private ReadOnly _files As New Dictionary(Of String, BlockHelpFile)

		Public Property BlockName() As String

		Public Sub Add(version As Integer, revision As Integer, fullNameAndPath As String, fileType As String)

			' The key is "version.revision", e.g. 2.1 gives "2.1". A later file from the same
			' folder replaces the earlier one.
			Dim versionKey As String = String.Format("{0}.{1}", version, revision)
			Dim helpFile As BlockHelpFile = Nothing

			If Not _files.TryGetValue(versionKey, helpFile) Then
				helpFile = New BlockHelpFile With {
					.BlockName = Me.BlockName,
					.Version = version,
					.Revision = revision
				}
			End If

			helpFile.Add(fullNameAndPath, fileType)
			_files.Item(versionKey) = helpFile

		End Sub

		Public Function GetFileNameAndPath(version As Integer, revision As Integer, fileType As String) As String

			Dim filename As String = String.Empty

			' Determine version key. If exact match not found, get the latest file
			' that is earlier than version.revision provided
			Dim blockVersion As String = String.Format("{0}.{1}", version, revision)
			Dim helpFile As BlockHelpFile = Nothing
			If _files.TryGetValue(blockVersion, helpFile) Then
				filename = helpFile.GetFileNameAndType(fileType)
			End If

			' Look for latest file earlier than version.revision
			If String.IsNullOrWhiteSpace(filename) Then
				If fileType.ToUpper() = "DRAWING" OrElse fileType.ToUpper() = DEFAULT_CULTURE.ToUpper() Then
					' Versions compare as version*1000+revision, e.g. 2.5 gives 2005, which is
					' below 3000 for 3.0.
					For Each aFile As BlockHelpFile In From kvp In _files Where kvp.Value.Version * 1000 + kvp.Value.Revision < version * 1000 + revision Order By kvp.Value.Version * 1000 + kvp.Value.Revision Select kvp.Value
						If Not String.IsNullOrEmpty(aFile.GetFileNameAndType(fileType)) Then
							filename = aFile.GetFileNameAndType(fileType)
						End If
					Next
				End If
			End If

			Return filename

		End Function

		Public Overrides Function ToString() As String
			Return String.Join(System.Environment.NewLine, New String() {String.Join(System.Environment.NewLine, (From vsn In _files Select vsn.Value.GetString()))})
		End Function

	End Class

	Private Class BlockHelpFile

		Private ReadOnly _files As New Dictionary(Of String, String)
		Public Property BlockName() As String
		Public Property Version() As Integer
		Public Property Revision() As Integer

		Public Sub Add(fullPathAndName As String, fileType As String)
			_files.Item(fileType) = fullPathAndName
		End Sub

		Public Function GetFileNameAndType(fileType As String) As String
			Dim result As String = String.Empty
			If _files.ContainsKey(fileType) Then
				result = _files.Item(fileType)
			End If
			Return result
		End Function

		Public Overrides Function ToString() As String
			Return String.Concat("Version " & Version & "." & Revision & "   ", String.Join(System.Environment.NewLine, From vsn In _files Select String.Format("   {0} - {1}", vsn.Key, vsn.Value)))
		End Function

		Public Function GetString() As String
			Return Me.ToString
		End Function

	End Class

End Class
