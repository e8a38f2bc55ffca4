Imports Basler.BESTCOMSPro.MainLibrary
Imports System.IO
Imports System.Security.Permissions
Imports Basler.TracerX
Imports DevExpress.XtraPrinting
Imports Basler.BESTCOMSPro.CustomControls

Partial Friend Class DiagramView
    Inherits BaseSettingsView

#Region " | Printing |---------------------------------------------------------------------------------------------------------------------------- "


#Region " | Nested Types |------------------------------------------------------------------------------------------------------------------ "

    Partial Private Class PrintableDiagramView

        ''' <summary>Makes an EMF Metafile of the specified width and height</summary>
        ''' <param name="width">Horizontal resolution (in pixels)</param>
        ''' <param name="height">Vertical resolution (in pixels)</param>
        ''' <param name="fileName">(Optional) Filename to save metafile</param>
        Private Function MakeMetafile(width As Single, height As Single, Optional fileName As String = "") As Imaging.Metafile

            ' The 16x16 bitmap only supplies a reference device context for the metafile. Its
            ' size does not limit the metafile, whose bounds come from rect.
            Using bmp As New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(bmp)
                    Dim rect As New RectangleF(0, 0, width, height)
                    Dim Mf As Imaging.Metafile

                    ' An empty or whitespace-only name gives a metafile that exists only in
                    ' memory.
                    If Not String.IsNullOrWhiteSpace(fileName) Then
                        ' Make an EMF type metafile and include the file name
                        Mf = New Imaging.Metafile(fileName, g.GetHdc, rect, Imaging.MetafileFrameUnit.Pixel, Imaging.EmfType.EmfOnly)
                    Else
                        ' Make an EMF type metafile with no file name
                        Mf = New Imaging.Metafile(g.GetHdc, rect, Imaging.MetafileFrameUnit.Pixel, Imaging.EmfType.EmfOnly)
                    End If

                    ' Each GetHdc must be matched by ReleaseHdc before the Graphics is
                    ' disposed. The metafile no longer needs the reference context once it has
                    ' been constructed.
                    g.ReleaseHdc()
                    ' The Using blocks dispose the bitmap and Graphics, but not Mf. The caller
                    ' owns the returned metafile and must dispose it.
                    Return Mf
                End Using
            End Using
        End Function

#Region " | Delegates |--------------------------------------------------------------------------------------------------------------------- "

        Friend Delegate Sub ProgressEventHandler(sender As Object, progress As MainLibrary.IPrintable.Progress)

#End Region

    End Class

#End Region

#End Region

End Class
