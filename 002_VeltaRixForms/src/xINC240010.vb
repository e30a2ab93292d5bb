' Shows a detail grid for the RFC, Proceso and Clave values set on the form. On load it starts the
' detail query on a new thread through a background callback object. The query reports progress as
' named steps to one handler, which drives a loading splash, binds the returned table and toggles
' bEnableEvents.
Imports NASA.PROCNASA.BackgroundTask
Imports NASA.PROCNASA.Controls
Imports System.Threading
Public Class xINC240010

    ''' <summary>
    ''' Set these before the form loads; Proceso and Clave go through CInt when the query thread
    ''' runs.
    ''' </summary>
    Public Property RFC As String
    Public Property Proceso As String
    Public Property Clave As String

    Private VisorBAL As GarreVel.BusinessLayer.CLS_VISORSATNOMINA_BAL
    Private CallBack As CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash

    ''' <summary>
    ''' Evento que controla la salida del proceso principal
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            ' INIT disables events and clears the grid, LOADDATA binds the data, and FINISHED
            ' re-enables events.
            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show(String.Format("{0}", e.Response.MssgError))
                    Splash.Hide()
                Case "INIT"
                    bEnableEvents = False
                    GridControl1.DataSource = Nothing
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case "LOADDATA"
                    Splash.Hide()
                    ' With zero rows the form closes and Exit Sub skips binding.
                    If e.Response.TableValue.Rows.Count = 0 Then
                        Me.Close()
                        Exit Sub
                    End If
                    GridControl1.DataSource = e.Response.TableValue
                Case "FINISHED"
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                    bEnableEvents = True
                    Splash.Hide()
            End Select
        Catch ex As Exception
            Throw New Exception(String.Format("CallBack_GralCallBack:{0}", ex.Message))
        End Try
    End Sub

    Private Sub xINC240010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            VisorBAL = New GarreVel.BusinessLayer.CLS_VISORSATNOMINA_BAL
            FormNameBarStaticItem.Caption = Me.Name
            CallBack = New CLS_BackgroundCallBack()
            ' The handler and splash exist before the thread starts, since every step uses Splash.
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
            Splash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Default, DevExpress.Utils.HorzAlignment.Default)
            CallBack.RunMethod(New Thread(Sub() VisorBAL.GetDetalleVisorNomina(CallBack, RFC, CInt(Proceso), CInt(Clave))))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
