Imports NASA.PROCNASA

''' <summary>
''' Start of VeltaRix.exe. The platform's menus run "VeltaRix.exe &amp;USR &amp;PASS &lt;screen code&gt;", with the
''' user and password of the session in place of &amp;USR and &amp;PASS.
''' </summary>
Public Module ModMain

    Public Function Main(ByVal args As String()) As Integer
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        If args.Length < 3 Then
            MessageBox.Show("Uso: VeltaRix.exe <usuario> <contraseña> <código de pantalla> [argumentos]", "VeltaRix")
            Return 1
        End If

        [GLOBAL].gUsuario.Login = args(0)
        Try
            If EjecutaProceso(args(2)) Then Return 0
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return 3
        End Try
        Dim Pantalla As Form = GetScreen(args(2), args.Skip(3).ToArray())
        If Pantalla Is Nothing Then
            MessageBox.Show(String.Format("No existe una pantalla para el código {0}.", args(2)), "VeltaRix")
            Return 2
        End If
        Application.Run(Pantalla)
        Return 0
    End Function

    ''' <summary>Runs the module's process that a menu code with no screen names; False for any other code.</summary>
    Public Function EjecutaProceso(ByVal Codigo As String) As Boolean
        Select Case Codigo.Trim.ToUpper
            Case "AAC"
                Dim ImportNomina As New GarreVel.BusinessLayer.CLS_ImportNomina_BAL
                ImportNomina.LimpiaTablas()
                Return True
            Case "PRILAZA_INVERT"
                ' Prints the install's result (1); a step that fails throws its name and message.
                Console.WriteLine(New GarreVel.BusinessLayer.CLS_PRILAZAVeltaRixBAL().ExecuteAssemblyBookStructure())
                Return True
        End Select
        Return False
    End Function

    ''' <summary>The screen that a menu code (or, for the screens that no menu names, the form name) opens; Nothing for an unknown code.</summary>
    Public Function GetScreen(ByVal Codigo As String, ByVal Argumentos As String()) As Form
        Select Case Codigo.Trim.ToUpper
            Case "AAA"
                Return New xINC100010
            Case "XINC100011"
                Return New xINC100011
            Case "AAT"
                Return New xINC300010
            Case "XINC280010"
                Return New xINC280010
            Case "AAQ"
                Return New xINC270010
            Case "AAU"
                Return New xINC310010
            Case "AAP"
                Return New xINC250010
            Case "AAK"
                Return New xINC190010
            Case "AAM"
                Return New xINC210010
            Case "XINC240010"
                Return New xINC240010 With {.RFC = Argumentos(0), .Proceso = Argumentos(1), .Clave = Argumentos(2)}
        End Select
        Return Nothing
    End Function

End Module
