' Stand-in for the host platform's image helper (NASA.PROCNASA.BusinessLayer.CLS_Image): an image
' as the bytes of a file of the given format.
Imports System.Drawing.Imaging
Imports System.IO

Namespace NASA.PROCNASA.BusinessLayer

    Public NotInheritable Class CLS_Image
        Public Shared Function ConvertImageToByteArray(image As Image, format As ImageFormat) As Byte()
            Using stream As New MemoryStream()
                image.Save(stream, format)
                Return stream.ToArray()
            End Using
        End Function
    End Class

End Namespace
