Imports System.Drawing.Imaging

''' <summary>
''' Finds the installed encoder of an image format, or Nothing when there is none.
''' </summary>
Friend Module ImageForm
    Friend Function ObtenerDescriptorCodec(ByVal formato As ImageFormat) As ImageCodecInfo
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
            If codec.FormatID = formato.Guid Then
                Return codec
            End If
        Next
        Return Nothing
    End Function
End Module

''' <summary>
''' The same lookup as reached through My.Forms.ImageTools.
''' </summary>
Friend NotInheritable Class ImageTools
    Friend Function GetEncoderInfo(ByVal formato As ImageFormat) As ImageCodecInfo
        Return ImageForm.ObtenerDescriptorCodec(formato)
    End Function
End Class
