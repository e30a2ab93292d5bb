' Stand-in for DevExpress written for this project (DevExpress.XtraWaitForm, DevExpress.XtraSplashScreen):
' a wait form shown without blocking (Show, never ShowDialog) and closed by the manager.

Namespace DevExpress.XtraWaitForm

    ''' <summary>A small borderless form with a caption and a description line.</summary>
    Public Class WaitForm
        Inherits Form

        Private ReadOnly m_Caption As Label
        Private ReadOnly m_Description As Label

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            TopMost = True
            Size = New Size(320, 70)
            Padding = New Padding(1)
            m_Description = New Label() With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.TopLeft, .Padding = New Padding(12, 2, 12, 0), .Text = "Cargando..."}
            m_Caption = New Label() With {.Dock = DockStyle.Top, .Height = 28, .TextAlign = ContentAlignment.BottomLeft, .Padding = New Padding(12, 0, 12, 0), .Text = "Por favor espere",
                                          .Font = New Font(Font, FontStyle.Bold)}
            Controls.Add(m_Description)
            Controls.Add(m_Caption)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
        End Sub

        Public Overridable Sub SetCaption(caption As String)
            m_Caption.Text = caption
        End Sub

        Public Overridable Sub SetDescription(description As String)
            m_Description.Text = description
        End Sub

        Public ReadOnly Property Description As String
            Get
                Return m_Description.Text
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraSplashScreen

    ''' <summary>
    ''' Shows one wait form at a time. Default is the manager of the form shown by ShowForm, Nothing
    ''' when none is shown. The form is shown modeless, so nothing waits for it, and it paints itself
    ''' at once on each change, since the thread that shows it goes on working (DevExpress gives it a
    ''' thread of its own); where no form can be shown (no display) the manager still keeps the
    ''' description.
    ''' </summary>
    Public Class SplashScreenManager

        Private Shared s_Default As SplashScreenManager
        Private ReadOnly m_FormType As Type
        Private m_Form As Form
        Private m_Description As String = String.Empty

        Private Sub New(formType As Type)
            m_FormType = formType
        End Sub

        Public Shared ReadOnly Property [Default] As SplashScreenManager
            Get
                Return s_Default
            End Get
        End Property

        Public Shared Sub ShowForm(parentForm As Form, splashFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean, throwExceptionIfAlreadyOpened As Boolean)
            If s_Default IsNot Nothing Then
                If throwExceptionIfAlreadyOpened Then Throw New InvalidOperationException("The splash form has already been opened.")
                Return
            End If
            If splashFormType Is Nothing OrElse Not GetType(Form).IsAssignableFrom(splashFormType) Then
                Throw New ArgumentException("The splash form type must be a form.", NameOf(splashFormType))
            End If
            s_Default = New SplashScreenManager(splashFormType)
            s_Default.ShowWaitForm()
        End Sub

        Public Shared Sub CloseForm()
            Dim manager As SplashScreenManager = s_Default
            s_Default = Nothing
            If manager IsNot Nothing Then manager.CloseWaitForm()
        End Sub

        Public Shared Sub CloseForm(throwExceptionIfAlreadyClosed As Boolean)
            CloseForm()
        End Sub

        Public ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return m_Form IsNot Nothing AndAlso Not m_Form.IsDisposed AndAlso m_Form.Visible
            End Get
        End Property

        ''' <summary>The last description set.</summary>
        Public ReadOnly Property Description As String
            Get
                Return m_Description
            End Get
        End Property

        Public Sub ShowWaitForm()
            Try
                If m_Form Is Nothing OrElse m_Form.IsDisposed Then m_Form = DirectCast(Activator.CreateInstance(m_FormType), Form)
                If TypeOf m_Form Is XtraWaitForm.WaitForm AndAlso m_Description <> "" Then DirectCast(m_Form, XtraWaitForm.WaitForm).SetDescription(m_Description)
                If Not m_Form.Visible Then m_Form.Show()
                m_Form.Refresh()
                Application.DoEvents()
            Catch ex As Exception
                ' No display: the manager goes on without a visible form.
            End Try
        End Sub

        Public Sub SetWaitFormDescription(description As String)
            m_Description = If(description, String.Empty)
            Dim form As Form = m_Form
            If form Is Nothing OrElse form.IsDisposed Then Return
            Try
                If form.InvokeRequired Then
                    form.BeginInvoke(New Action(Of String)(AddressOf SetWaitFormDescription), description)
                    Return
                End If
                If TypeOf form Is XtraWaitForm.WaitForm Then DirectCast(form, XtraWaitForm.WaitForm).SetDescription(m_Description)
                form.Refresh()
                Application.DoEvents()
            Catch ex As Exception
            End Try
        End Sub

        Public Sub CloseWaitForm()
            Dim form As Form = m_Form
            m_Form = Nothing
            If form Is Nothing OrElse form.IsDisposed Then Return
            Try
                If form.InvokeRequired Then
                    form.BeginInvoke(New Action(Sub()
                                                    form.Close()
                                                    form.Dispose()
                                                End Sub))
                Else
                    form.Close()
                    form.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Sub
    End Class

End Namespace
