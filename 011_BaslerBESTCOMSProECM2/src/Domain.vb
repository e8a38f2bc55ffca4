' Provides the shared application layer for ECM2 devices. It exposes the device's RTM, auto-tune
' and data logger blocks, caches the RTM and auto-tune blocks on first access, and puts its own
' namespace at the front of the base search list. Pausing and resuming real-time work go through
' the job scheduler first and then the base class. Pausing also stops any cached RTM or auto-tune
' block. Frequency response test queries go to a test controller that is created on demand and
' bound to this instance.
Option Explicit On
Option Strict On

Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.Shell
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool.AppStub
Imports Basler.BESTCOMSPro.CustomControls


Public MustInherit Class Domain
    Inherits BaseDomain
    Implements IECM2
    Implements IFrequencyResponseApp

    ''' <summary>
    ''' Inserted at index 0 of the namespace search list, so this namespace is searched before every
    ''' entry the base list supplies.
    ''' </summary>
    Private Const ROOT_NAME_SPACE As String = "Basler.BESTCOMSPro.ECM2"
    Private _rtmBlock As App.RTMBlock
    Private _autoTuneBlock As App.AutoTuneBlock

#Region " Construction and Initialization "

    Protected Sub New(ByVal ccTool As IccTool, ByVal mdiParent As System.Windows.Forms.Form)
        MyBase.New(ccTool, mdiParent)
    End Sub

    Protected Sub New(ByVal ccTool As IccTool, ByVal mdiParent As System.Windows.Forms.Form, ByVal connection As IConnection)
        MyBase.New(ccTool, mdiParent, connection)
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

    End Sub

#End Region

#Region " Destruction Code "
    ''' <summary>
    ''' Clearing the caches makes the next RTMBlock or AutoTuneBlock access read a fresh block from
    ''' Device.
    ''' </summary>
    Protected Overrides Sub DestroyObjects()
        'Set the cached objects to nothing
        _rtmBlock = Nothing
        _autoTuneBlock = Nothing
    End Sub

#End Region

    Friend ReadOnly Property AutoTuneBlock() As App.AutoTuneBlock Implements IECM2.AutoTuneBlock
        Get
            ' Fetched from Device only once; later calls return the cached block until
            ' DestroyObjects clears it.
            If _autoTuneBlock Is Nothing Then
                _autoTuneBlock = Me.Device.AutoTuneBlock
            End If
            Return _autoTuneBlock
        End Get
    End Property

    Public ReadOnly Property DataRecorders() As App.DataLoggers Implements IECM2.DataRecorders
        Get
            Return Me.Device.DataLoggerBlocks
        End Get
    End Property

    Public ReadOnly Property DataRecorders(ByVal configuration As ConfigType) As App.DataLoggers Implements IECM2.DataRecorders
        Get
            Return Me.Device.DataLoggerBlocks(configuration)
        End Get
    End Property


    Protected Overrides ReadOnly Property NamespaceSearchList() As System.Collections.Generic.List(Of String)
        Get
            Dim retlist As List(Of String) = MyBase.NamespaceSearchList

            retlist.Insert(0, ROOT_NAME_SPACE)

            Return retlist
        End Get
    End Property

    Public ReadOnly Property RTMBlock() As App.RTMBlock Implements IECM2.RTMBlock
        Get
            If _rtmBlock Is Nothing Then
                _rtmBlock = Me.Device.RTMBlock
            End If
            Return _rtmBlock
        End Get
    End Property

    ''' <summary>
    ''' Reads the cached fields rather than the properties, so only blocks already fetched are
    ''' stopped and none is created here. If the scheduler fails to pause, nothing is stopped, the
    ''' base class is not called and False is returned.
    ''' </summary>
    Public Overrides Function PauseRealTimeTasks() As Boolean
        Dim retValue As Boolean = False
        retValue = JobScheduler.PauseScheduler()
        If retValue AndAlso _rtmBlock IsNot Nothing AndAlso _rtmBlock.IsRunning Then
            _rtmBlock.Stop()
        End If

        If retValue AndAlso _autoTuneBlock IsNot Nothing Then
            _autoTuneBlock.Stop()
        End If
        If retValue Then retValue = MyBase.PauseRealTimeTasks
        Return retValue
    End Function

    ''' <summary>
    ''' Only the scheduler and the base class are resumed; the RTM and auto-tune blocks stopped
    ''' while pausing are not restarted here.
    ''' </summary>
    Public Overrides Function ResumeRealTimeTasks() As Boolean
        Dim retValue As Boolean = False
        retValue = JobScheduler.ResumeScheduler()
        If retValue Then retValue = MyBase.ResumeRealTimeTasks
        Return retValue
    End Function

    Private _sseTestController As SSE_TestController
    Friend ReadOnly Property SSE_TestController() As SSE_TestController Implements IFrequencyResponseApp.SSE_TestController
        Get
            ' Created on first access with this domain; GetState and IsActive go through this
            ' property, so either can be the call that creates it.
            If _sseTestController Is Nothing Then
                _sseTestController = New SSE_TestController(Me)
            End If
            Return _sseTestController
        End Get
    End Property

    Friend Function GetState() As IFrequencyResponseApp.TestState
        Return SSE_TestController.GetState()
    End Function

    ''' <summary>
    ''' This is a private interface implementation that forwards to the Friend member. IFrequencyResponseApp_IsActive
    ''' does the same.
    ''' </summary>
    Private Function IFrequencyResponseApp_GetState() As IFrequencyResponseApp.TestState Implements IFrequencyResponseApp.GetState
        Return GetState()
    End Function

    Friend Function IsActive(ByVal type As IFrequencyResponseApp.TestType) As Boolean
        Return SSE_TestController.IsActive(type)
    End Function


    Private Function IFrequencyResponseApp_IsActive(ByVal type As IFrequencyResponseApp.TestType) As Boolean Implements IFrequencyResponseApp.IsActive
        Return IsActive(type)
    End Function
End Class
