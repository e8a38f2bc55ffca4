' Holds a string-to-string property dictionary for a screen, either supplied by the caller or
' created on first access to Properties, and clears it on Dispose.
Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis

<ExcludeFromCodeCoverage()> _
Public Class ScreenProperties
    Implements IDisposable

#Region " Constructor "

    Public Sub New()

    End Sub

    Public Sub New(ByVal obj As IDictionary(Of String, String))
        ' The caller's dictionary is kept by reference, so Dispose clears that same instance.
        Me._dictProps = obj
    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property Properties() As IDictionary(Of String, String)
        Get
            ' Lazy creation means Properties never returns Nothing; after Dispose it hands out a
            ' new, empty dictionary.
            If Me._dictProps Is Nothing Then
                Me._dictProps = New Dictionary(Of String, String)
            End If
            Return Me._dictProps
        End Get
    End Property

#End Region

#Region " Member Data "

    Private _dictProps As IDictionary(Of String, String)

#End Region

#Region " IDisposable Pattern "

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _dictProps IsNot Nothing Then
                    _dictProps.Clear()
                    _dictProps = Nothing
                End If
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#End Region

End Class
