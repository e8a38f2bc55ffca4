''' <summary>
''' Extensions to reference types.
''' </summary>
Public Module ReferenceExtensions

#Region "Functions"

    ''' <summary>
    ''' Throws an <see cref="system.argumentnullexception"/> if <paramref name="data"/> is null.
    ''' </summary>
    ''' <typeparam name="T">The reference type.</typeparam>
    ''' <param name="data">The reference type to check.</param>
    ''' <param name="name">The local name of <paramref name="data"/>.</param>
    ''' <exception cref="system.argumentnullexception">If <paramref name="data"/> is null.</exception>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1006", _
        Justification:="This extension method is used only for reference types.")> _
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011", _
        Justification:="This extension method is used only for reference types.")> _
    <Runtime.CompilerServices.Extension()> _
    Public Sub ThrowIfNull(Of T As Class)(<ValidatedNotNull()> ByVal data As T, ByVal name As String)
        If data Is Nothing Then
            Throw New ArgumentNullException(name)
        End If
    End Sub

    ''' <summary>
    ''' Throws an <see cref="System.ArgumentNullException"/> if <paramref name="data"/> is null.
    ''' </summary>
    ''' <typeparam name="T">The reference type.</typeparam>
    ''' <param name="data">The reference type to check.</param>
    ''' <param name="name">The local name of <paramref name="data"/>.</param>
    ''' <param name="message">A human-readable description of the exception.</param>
    ''' <exception cref="system.argumentnullexception">If <paramref name="data"/> is null.</exception>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1006", _
        Justification:="This extension method is used only for reference types.")> _
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011", _
        Justification:="This extension method is used only for reference types.")> _
    <Runtime.CompilerServices.Extension()> _
    Public Sub ThrowIfNull(Of T As Class)(<ValidatedNotNull()> ByVal data As T, ByVal name As String, ByVal message As String)
        If data Is Nothing Then
            Throw New ArgumentNullException(name, message)
        End If
    End Sub

    ''' <summary>
    ''' Throws an <see cref="system.argumentnullexception"/> if <paramref name="data"/> is null.
    ''' </summary>
    ''' <typeparam name="T">The reference type.</typeparam>
    ''' <param name="data">The reference type to check.</param>
    ''' <exception cref="system.argumentnullexception">If <paramref name="data"/> is null.</exception>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1006", _
        Justification:="This extension method is used only for reference types.")> _
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011", _
        Justification:="This extension method is used only for reference types.")> _
    <Runtime.CompilerServices.Extension()> _
    Public Sub ThrowIfNull(Of T As Class)(<ValidatedNotNull()> ByVal data As T)
        If data Is Nothing Then
            Throw New ArgumentNullException()
        End If
    End Sub

#End Region


End Module
