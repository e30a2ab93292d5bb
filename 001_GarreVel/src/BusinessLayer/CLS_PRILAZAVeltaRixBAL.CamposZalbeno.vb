' Provides two business-layer operations: extracting an embedded JPEG resource to the working
' directory and installing it as the client background image, and passing a Zalbeno table and
' field update on to the data layer. Both catch any failure and throw a new Exception whose
' message adds context, carrying only the original error's message text.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Xml.XPath
Imports NASA.CONSOFT.CoreFoundation.eBook.Metadata
Imports System.Drawing
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.PROCNASA.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.Estuder
Imports NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer
Imports MinetraCore.ADOLib
Imports NASA.CONSOFT.CoreFoundation.Metadata.Firma
Imports System.Xml.Serialization
Imports LORVAVEX.eFacturasCore.WCF
Imports NASA.CONSOFT.LogicLayer
Imports GarreVel.DataLayer
Imports LORVAVEX.eFacturasCore.eFacturasWS
Imports System.Data.SqlClient


Namespace BusinessLayer
Partial Public Class CLS_PRILAZAVeltaRixBAL

    Inherits CLS_AssemblyStructure

#Region "Versionamiento"
    '
    ' ***** USAR SIEMPRE CORCHETES [] CUANDO SE ASIGNEN DESCRIPCIONES A LAS VERSIONES *****
    '
    ' Versiones en orden cronológico:
    '
    ' 12/Jun/2020 (1.0.0.1) [Versión Inicial]

#End Region
    ''' <summary>
    ''' Returns True on success and never returns False, because any failure is rethrown with the
    ''' target path in the message.
    ''' </summary>
    Private Shadows Function InstallBackgroundImage() As Boolean
        Dim fileName As String = "Fondo_InvertJPG.jpg"
        Dim sBackGroundImage As String = Path.Combine(Environment.CurrentDirectory, fileName)

        Try
            ' The resource is written only when the file is missing, so an existing file at that
            ' path is installed unchanged.
            If Not File.Exists(sBackGroundImage) Then
                Dim imageData = CLS_Image.ConvertImageToByteArray(My.Resources.INVERT, Imaging.ImageFormat.Jpeg)
                CLS_FileAccess.WriteFile(sBackGroundImage, imageData)
            End If
            Dim client_config As New CLS_ClientConfiguration()
            client_config.InstallBackgroundImage(sBackGroundImage)

            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("InstallBackgroundImage : Error al intentar instalar [{0}]: {1}", sBackGroundImage, ex.Message))
        End Try

    End Function

    Public Sub ActualizaTablasCamposZalbeno()
        Try
            Dim oDAL As New CLS_PRILAZAZalbenoDAL
            oDAL.ActualizaTablasCamposZalbeno()

        Catch ex As Exception
            ' The same text is printed to the console before being rethrown, so it appears even if
            ' a caller swallows the exception.
            Dim sMessage As String = String.Format("CLS_PRILAZAZalbenoBAL.ActualizaTablasCamposZalbeno: {0}", ex.Message)
            Console.WriteLine(sMessage)
            Throw New Exception(sMessage)

        End Try

    End Sub


End Class
End Namespace
