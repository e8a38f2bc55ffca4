''' <summary>
''' Holds the details of one licence activation. Each parameterized constructor sets Valid only when
''' keyType matches the kind of key it is built for. Otherwise the fields are still stored but Valid
''' stays False.
''' </summary>
Public Class ActivationParms
    Public Sub New()
        ' The parameterless form leaves every field at its initializer: empty strings, ViewOnly,
        ' the earliest DateTime, and zero for the controller and block numbers.
        _valid = False
    End Sub

    ''' <summary>
    ''' Parameterized constructor for a site license
    ''' </summary>
    ''' <param name="keyType"></param>
    ''' <param name="companyName"></param>
    ''' <param name="securityLevel"></param>
    ''' <param name="expirationDate"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal keyType As ActivationKeyType, ByVal companyName As String, _
                   ByVal securityLevel As ActivationSecurityLevels, ByVal expirationDate As DateTime)
        _keyType = keyType
        _companyName = companyName
        _securityLevel = securityLevel
        _expirationDate = expirationDate
        ' Any key type other than SiteLicense is stored as given but leaves Valid False.
        If (keyType = ActivationKeyType.SiteLicense) Then
            _valid = True
        End If
    End Sub

    ''' <summary>
    ''' Parameterized constructor for a PC license
    ''' </summary>
    ''' <param name="keyType"></param>
    ''' <param name="companyName"></param>
    ''' <param name="workstationID"></param>
    ''' <param name="securityLevel"></param>
    ''' <param name="expirationDate"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal keyType As ActivationKeyType, ByVal companyName As String, _
                   ByVal workstationID As String, ByVal securityLevel As ActivationSecurityLevels, _
                   ByVal expirationDate As DateTime)
        _keyType = keyType
        _companyName = companyName
        _securityLevel = securityLevel
        _expirationDate = expirationDate
        _workstationID = workstationID
        ' A SiteLicense key passed with a workstation ID is also accepted as valid.
        If keyType = ActivationKeyType.PcLicense Or keyType = ActivationKeyType.SiteLicense Then
            _valid = True
        End If
    End Sub

    ''' <summary>
    ''' Parameterized constructor for a controller block purchase
    ''' </summary>
    ''' <param name="keyType"></param>
    ''' <param name="controllerID"></param>
    ''' <param name="blockNumber"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal keyType As ActivationKeyType, ByVal controllerID As Integer, _
                   ByVal blockNumber As Integer)
        ' VB names are case-insensitive, so _controllerID and _blockNumber are the hidden backing
        ' fields of the ControllerID and BlockNumber auto-properties. These lines set those
        ' properties.
        _keyType = keyType
        _controllerID = controllerID
        _blockNumber = blockNumber

        ' Only a PurchaseBlock key marks this data valid. Company, security level and expiry keep
        ' their defaults here.
        If keyType = ActivationKeyType.PurchaseBlock Then
            _valid = True
        End If
    End Sub

    ''' <summary>
    ''' Valid has a public setter, so callers can change it after construction whatever the key
    ''' type.
    ''' </summary>
    Private _valid As Boolean = False
    ''' <summary>
    ''' Indicates whether this data is complete/valid
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Valid() As Boolean
        Get
            Return _valid
        End Get
        Set(ByVal value As Boolean)
            _valid = value
        End Set
    End Property

    Private _errorText As String = String.Empty
    ''' <summary>
    ''' Indicates any error text associated with this data
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ErrorText() As String
        Get
            Return _errorText
        End Get
        Set(ByVal value As String)
            _errorText = value
        End Set
    End Property

    Private _keyType As ActivationKeyType
    ''' <summary>
    ''' Specifies the type of activation key being processed.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property KeyType() As ActivationKeyType
        Get
            Return _keyType
        End Get
        Set(ByVal value As ActivationKeyType)
            _keyType = value
        End Set
    End Property

    Private _companyName As String = String.Empty
    ''' <summary>
    ''' Contains the company name associated with the license
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CompanyName() As String
        Get
            Return _companyName
        End Get
        Set(ByVal value As String)
            _companyName = value
        End Set
    End Property

    ''' <summary>
    ''' Stays ViewOnly unless a licence constructor or the setter supplies another level.
    ''' </summary>
    Private _securityLevel As ActivationSecurityLevels = ActivationSecurityLevels.ViewOnly
    ''' <summary>
    ''' The BESTCOMSPlus security level associated with this license
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SecurityLevel() As ActivationSecurityLevels
        Get
            Return _securityLevel
        End Get
        Set(ByVal value As ActivationSecurityLevels)
            _securityLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the earliest DateTime, so an unset expiry compares earlier than any real date.
    ''' </summary>
    Private _expirationDate As DateTime = DateTime.MinValue.Date
    ''' <summary>
    ''' The date that the license expires.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExpirationDate() As DateTime
        Get
            Return _expirationDate
        End Get
        Set(ByVal value As DateTime)
            _expirationDate = value
        End Set
    End Property

    Private _workstationID As String = String.Empty
    ''' <summary>
    ''' For a PC license, this property specifies the computer name to which the license applies.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WorkstationID() As String
        Get
            Return _workstationID
        End Get
        Set(ByVal value As String)
            'The workstation ID is stored as an upper-case string, so make sure that upper-case 
            'is forced on assignment.
            _workstationID = value.ToUpper
        End Set
    End Property

    ''' <summary>
    ''' For controller purchases, identifies the controller
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ControllerID() As Integer
    ''' <summary>
    ''' For controller purchases, identifies the block number for the block
    ''' to be unlocked.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BlockNumber() As Integer
End Class
