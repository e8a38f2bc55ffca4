Imports System.Drawing

''' <summary>
''' Provide method for accessing embedded resource files
''' </summary>
''' <exclude />
Public NotInheritable Class ResourceUtilities
    Private Shared ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.Utilities.ResourceUtilities")

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Get the assembly name from the given assembly
    ''' </summary>
    ''' <param name="workAssembly">Assembly object</param>
    ''' <returns>Assembly name</returns>
    Public Shared Function GetAssemblyName(workAssembly As System.Reflection.Assembly) As String
        Dim sep = New Char() {","c}
        Dim assemblyName As String = workAssembly.ToString.Split(sep)(0)
        assemblyName = assemblyName.Replace(" "c, "_"c)
        assemblyName = assemblyName.Replace("-"c, "_"c)
        log.VerboseFormat("GetAssemblyName = {0}", assemblyName)
        Return assemblyName
    End Function

    ''' <summary>
    ''' Return a named Icon from the Assembly
    ''' </summary>
    ''' <param name="iconName">String, Name of desired Image</param>
    ''' <returns>Icon</returns>
    Public Shared Function GetEmbeddedIcon(iconName As String) As Icon
        Dim assem As Reflection.Assembly = reflection.Assembly.GetCallingAssembly
        Dim assemblyName As String = GetAssemblyName(assem)
        log.VerboseFormat("GetEmbeddedIcon = {0}.{1}", assemblyName, iconName)
        Return New Icon(assem.GetManifestResourceStream(String.Format("{0}.{1}", assemblyName, iconName)))
    End Function

    Public Shared Function GetEmbeddedIcon(iconName As String, callingAssembly As System.Reflection.Assembly) As Drawing.Icon
        Dim assemblyName As String = GetAssemblyName(callingAssembly)
        log.VerboseFormat("GetEmbeddedIcon = {0}.{1}", assemblyName, iconName)
        Return New Icon(callingAssembly.GetManifestResourceStream(String.Format("{0}.{1}", assemblyName, iconName)))
    End Function

    ''' <summary>
    ''' Return a named Image from the Assembly
    ''' </summary>
    ''' <param name="imageName">String, Name of desired Image</param>
    ''' <returns>Image</returns>
    Public Shared Function GetEmbeddedImage(imageName As String) As Image
        Dim assem As Reflection.Assembly = reflection.Assembly.GetCallingAssembly
        Dim assemblyName As String = GetAssemblyName(assem)
        log.VerboseFormat("GetEmbeddedImage = {0}.{1}", assemblyName, imageName)
        Return Image.FromStream(assem.GetManifestResourceStream(String.Format("{0}.{1}", assemblyName, imageName)))
    End Function


    Public Shared Function GetEmbeddedImage(imageName As String, callingAssembly As System.Reflection.Assembly) As Image
        Dim assemblyName As String = GetAssemblyName(callingAssembly)
        log.VerboseFormat("GetEmbeddedImage = {0}.{1}", assemblyName, imageName)
        Return Image.FromStream(callingAssembly.GetManifestResourceStream(String.Format("{0}.{1}", assemblyName, imageName)))
    End Function


    ''' <summary>
    ''' Return a names Embedded File
    ''' </summary>
    ''' <param name="resourceName">String, Resource Name</param>
    ''' <param name="fileName">String, output filename</param>
    Public Shared Sub GetEmbeddedFile(resourceName As String, fileName As String)
        Dim assem As System.Reflection.Assembly = reflection.Assembly.GetCallingAssembly
        Dim assemblyName As String = GetAssemblyName(assem)
        Dim embStream As IO.Stream = assem.GetManifestResourceStream(String.Format("{0}.{1}", assemblyName, resourceName))
        Dim oFileStream As IO.FileStream = Nothing
        Try
            oFileStream = IO.File.Create(fileName)
            Dim nLen As Integer = CInt(embStream.Length)
            Dim data(nLen) As Byte
            embStream.Read(data, 0, nLen)
            oFileStream.Write(data, 0, nLen)
        Finally
            If oFileStream IsNot Nothing Then oFileStream.Close()
            If embStream IsNot Nothing Then embStream.Close()
        End Try
    End Sub

End Class
