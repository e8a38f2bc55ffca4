''' ------------------------------------------------------------------------------
''' <summary>
''' Represents the command line parser. The class will examine the string for any 
''' name/value pair and adds name/value to the string dictionary.
''' </summary>
''' <remarks></remarks>
''' ------------------------------------------------------------------------------
Public Class CommandLineParser

#Region "Properties"
    ''' <summary>
    ''' StringDictionary keys are case-insensitive, so "/Port" and "/port" are the same switch. Item
    ''' returns Nothing for a switch that was not given.
    ''' </summary>
    Private _parameters As New Collections.Specialized.StringDictionary
    ''' <summary>
    ''' Holds a switch name that is still waiting for its value, carried from one argument to the
    ''' next.
    ''' </summary>
    Private parameter As String = Nothing
    Private trimChars() As Char = {""""c, "'"c}

    Default Public ReadOnly Property Item(ByVal parameter As String) As String
        Get
            Return _parameters(parameter)
        End Get
    End Property

    ''' <summary>
    ''' Get number of paramters in the string dictionary.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ParameterCount() As Integer
        Get
            Return _parameters.Count
        End Get
    End Property
#End Region

#Region " Constructors... "

    ''' <summary>
    ''' Initializes a new instance of the CommandLineParser class
    ''' containing a collection of String objects representing arguments, the 
    ''' arguments are examined for string value pair. (Note:
    ''' In many development environments, command-line arguments are
    ''' provided in String array.)
    ''' </summary>
    ''' <param name="args">Collection of arguments as strings</param>
    ''' ------------------------------------------------------------------------------
    Public Sub New(args As ObjectModel.ReadOnlyCollection(Of String))
        'Loop through all the command arguments
        System.Diagnostics.Trace.WriteLine("All command line arguments:")

        For Each arg As String In args
            'Trim whitespace and insert the string into the string dictionary.
            ParseString(arg)
            System.Diagnostics.Trace.WriteLine(arg)
        Next

        AddPendingFlag()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the CommandLineParser class
    ''' with a single string value pair. 
    ''' </summary>
    ''' <param name="arg">string argument to be examined.</param>
    ''' ------------------------------------------------------------------------------
    Public Sub New(arg As String)
        ParseString(arg)

        AddPendingFlag()
    End Sub
#End Region

#Region "Functions"

    Private Sub AddPendingFlag()
        'If a parameter is still set to non-nothing, then add it to dictionary as a flag
        If Not parameter Is Nothing Then
            ' A switch at the end of the list with no value is stored as "True".
            _parameters(parameter) = Boolean.TrueString
        End If
    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Examines whether the string contains name/value pair and insert into
    ''' dictionary.
    ''' </summary>
    ''' <param name="arg">Trimmed argument</param>
    ''' <remarks>Name/Value pair insertion into dictionary is made case and remove single 
    ''' quotes
    ''' </remarks>
    ''' ------------------------------------------------------------------------------
    Private Sub ParseString(arg As String)
        'Variables
        Dim m As System.Text.RegularExpressions.Match = nameValueRegex.Match(arg)

        ' A switch starts with "/", "-" or "--", then word characters, then an optional ":" or "="
        ' and a value. For example, "-port:5" gives name "port" and value "5". An argument such as
        ' "-5" also matches, as a switch named "5".
        If m.Success Then
            'Add the parameter to the dictionary
            If Not parameter Is Nothing Then
                ' A pending switch with no value becomes the flag "True" once the next switch
                ' arrives. A value already stored under the same name is replaced.
                _parameters(parameter) = Boolean.TrueString
            End If

            parameter = m.Groups("name").Value
            ' Quotes are trimmed from both ends, so "'abc'" gives abc. A value made only of quotes
            ' counts as none and leaves the switch pending.
            If Not m.Groups("value").Value.Trim(trimChars) = String.Empty Then
                _parameters(parameter) = m.Groups("value").Value.Trim(trimChars)
                parameter = Nothing
            End If
        Else
            'Passing something without a preceding flag/option like sysinternals tools
            If Not parameter Is Nothing Then
                ' A plain argument after a pending switch becomes its value; if that name is
                ' already stored, the argument is dropped. A plain argument with no pending switch
                ' is ignored.
                If Not _parameters.ContainsKey(parameter) Then
                    _parameters.Add(parameter, arg.Trim(trimChars))
                    parameter = Nothing
                Else
                    parameter = Nothing
                End If
            End If
            Return
        End If
    End Sub
#End Region

#Region "Data Members"
    ''' <summary>
    ''' Field initializers run before the constructor body, so this regex exists by the time the
    ''' constructors call ParseString.
    ''' </summary>
    Dim nameValueRegex As New System.Text.RegularExpressions.Regex("^([/-]|--){1}(?<name>\w+)([:=])?(?<value>.+)?$")
#End Region
End Class
