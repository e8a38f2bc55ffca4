' Turns version numbers into the G.MM.BB[.RR[.CC]] text form, with two-digit zero-padded minor,
' build, revision and CC fields. It takes them from a file's FileVersionInfo, from a
' System.Version or from a dotted string. For a string, the nested BaslerVersion class first
' parses it into a Version plus an optional CC field. The private FormatVerForBasler overload then
' formats it. AppendProdVersionToInfo uses the file-based formatter to add a one-line summary of a
' file to a caller's StringBuilder.
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions

Public NotInheritable Class VersionUtils
    Private Sub New()
    End Sub

#Region " Constants "
    Private Const GREATER_THAN_SYMBOL As Char = "+"c
    Private Const RANGE_SYMBOL As Char = "-"c
#End Region

#Region "  Public Methods "
    ''' <summary>
    ''' Returns True when the file is missing, appending nothing; False only if reading version or
    ''' file data throws. Example line: "Tool.dll 4.09.00 &lt;last write time&gt;" followed by CRLF.
    ''' </summary>
    Public Shared Function AppendProdVersionToInfo(ByVal fileNameAndPath As String, ByVal showFullVersion As Boolean, ByVal info As StringBuilder) As Boolean
        Dim functionReturnValue As Boolean = True

        Try
            If File.Exists(fileNameAndPath) Then
                Dim fileName As String = Path.GetFileName(fileNameAndPath)
                Dim version As String = FormatProdVerForBasler(FileVersionInfo.GetVersionInfo(fileNameAndPath), showFullVersion)
                Dim fileInfo As System.IO.FileInfo
                fileInfo = New System.IO.FileInfo(fileNameAndPath)
                info.Append(String.Format("{0} {1} {2}{3}", fileName, version, fileInfo.LastWriteTime, vbCrLf))
            End If
        Catch ex As Exception
            functionReturnValue = False
        End Try

        Return functionReturnValue
    End Function

    Public Shared Function FormatProdVerForBasler(ByVal versionInfo As FileVersionInfo, ByVal showFullVersion As Boolean) As String
        Dim version As String = String.Format("{0}.{1}.{2}", versionInfo.FileMajorPart.ToString("#0"), versionInfo.FileMinorPart.ToString("00"), versionInfo.FileBuildPart.ToString("00"))
        If showFullVersion Then version = String.Format("{0}.{1}", version, versionInfo.FilePrivatePart.ToString("00"))
        Return version
    End Function

    ''' <summary>
    ''' Formats the Version object for BESTCOMSPlus.
    ''' </summary>
    ''' <param name="versionInfo">Version object to format</param>
    ''' <param name="programCC">Program change checksum (Ignored if negative)</param>
    ''' <param name="showFullVersion">Controls the displayed version; if false 04.09.00 will be displayed, 
    ''' if true 04.09.00.99.CC will be displayed.</param>
    ''' <returns>The formatted version.</returns>
    Private Shared Function FormatVerForBasler(ByVal versionInfo As Version, Optional ByVal programCC As Integer = -1, Optional ByVal showFullVersion As Boolean = False) As String
        Dim version As String = String.Format("{0}.{1}.{2}", _
                                    versionInfo.Major.ToString("#0"), _
                                    versionInfo.Minor.ToString("00"), _
                                    versionInfo.Build.ToString("00"))

        If showFullVersion Then
            If versionInfo.Revision > -1 Then version = String.Format("{0}.{1}", version, versionInfo.Revision.ToString("00"))
            If programCC > -1 Then version = String.Format("{0}.{1}", version, programCC.ToString("00"))
        End If

        Return version
    End Function

    ''' <summary>
    ''' Any parse or format exception is caught, so malformed input such as "abc" yields an empty
    ''' string instead of an exception.
    ''' </summary>
    Public Shared Function FormatVerForBasler(ByVal fullVersion As String, Optional ByVal showFullVersion As Boolean = False) As String
        Dim formatted As String

        Try
            Dim ver As New BaslerVersion(fullVersion)
            If showFullVersion Then
                formatted = ver.ToStringWithCC
            Else
                formatted = ver.ToString
            End If

        Catch
            formatted = String.Empty
        End Try

        Return formatted
    End Function

    ''' <summary>
    ''' The patterns are not anchored, so they match when the shape appears anywhere in the string,
    ''' including inside longer text.
    ''' </summary>
    Private Shared Function IsValidVersion(ByVal version As String, ByVal isFullVersion As Boolean) As Boolean
        Dim isValid As Boolean

        If isFullVersion Then
            isValid = Regex.IsMatch(version, "\d\.\d{2}\.\d{2}\.\d{2}\.\d{2}")

        Else
            isValid = Regex.IsMatch(version, "\d\.\d{2}\.\d{2}")

        End If

        Return isValid
    End Function

    ''' <summary>
    ''' Only an input with exactly five dot-separated parts yields a CC. Example: "4.09.00.99.07"
    ''' gives "07"; four parts give an empty string.
    ''' </summary>
    Private Shared Function ParseCCFromVersion(ByVal fullVersion As String) As String
        Dim cc As String = String.Empty

        Dim parts As String() = fullVersion.Split("."c)
        Select Case parts.Length
            Case 5
                cc = parts(4)
        End Select

        Return cc
    End Function


    ''' <summary>
    ''' Class to represent a Basler Standard Version. This is G.MM.BB.RR.CC
    ''' </summary>
    ''' <remarks>If CC is present, Basler refers to this as BESTCOMSPlus version
    ''' even though we normally do not display CC.</remarks>
    Public Class BaslerVersion
        Private _version As Version
        Private _progCC As Integer = -1

        ''' <summary>
        ''' With four or more parts, the first four fill the Version. Exactly five parts also set
        ''' the CC; three parts give a Version without revision. CType throws on non-numeric parts.
        ''' </summary>
        Public Sub New(ByVal version As String)
            Dim parts As String() = version.Split("."c)
            If parts.Length > 3 Then
                _version = New Version(CType(parts(0), Integer), CType(parts(1), Integer), CType(parts(2), Integer), CType(parts(3), Integer))
            ElseIf parts.Length > 2 Then
                _version = New Version(CType(parts(0), Integer), CType(parts(1), Integer), CType(parts(2), Integer))
            End If

            If parts.Length = 5 Then _progCC = CType(parts(4), Integer)
        End Sub


        Public ReadOnly Property Major() As Integer
            Get
                Return _version.Major
            End Get
        End Property

        Public ReadOnly Property Minor() As Integer
            Get
                Return _version.Minor
            End Get
        End Property

        Public ReadOnly Property Build() As Integer
            Get
                Return _version.Build
            End Get
        End Property

        Public ReadOnly Property Revision() As Integer
            Get
                Return _version.Revision
            End Get
        End Property

        Public ReadOnly Property ProgramCC() As Integer
            Get
                Return _progCC
            End Get
        End Property

        ''' <summary>
        ''' Declared with Overloads rather than Overrides, so this formatting applies only when
        ''' called through a BaslerVersion-typed reference.
        ''' </summary>
        Public Overloads Function ToString() As String
            Return FormatVerForBasler(_version)
        End Function

        ''' <summary>
        ''' _progCC stays -1 unless five parts were parsed, and the formatter then omits the CC
        ''' field.
        ''' </summary>
        Public Function ToStringWithCC() As String
            Return FormatVerForBasler(_version, _progCC, True)
        End Function
    End Class
#End Region

End Class
