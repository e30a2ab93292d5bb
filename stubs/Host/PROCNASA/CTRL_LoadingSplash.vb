' Stand-in for the host platform's control NASA.PROCNASA.Controls.CTRL_LoadingSplash: the "loading"
' notice a screen shows over itself while a background query runs. It is a small wait form owned by
' the screen, shown without blocking; the kind and alignment of the host's notice are not drawn.
Imports DevExpress.Utils
Imports DevExpress.XtraWaitForm

Namespace NASA.PROCNASA.Controls

    Public Class CTRL_LoadingSplash

        Public Enum eLoadingType
            Simple
            [Default]
            AutoLoading
            Custom
        End Enum

        Private ReadOnly m_Owner As Form
        Private m_Form As WaitForm

        Public Sub New(owner As Form, Optional kind As eLoadingType = eLoadingType.Default, Optional alignment As HorzAlignment = HorzAlignment.Default)
            m_Owner = owner
        End Sub

        ''' <summary>Shows the notice centred on the screen with the caption and description; not once the screen is closed.</summary>
        Public Sub Show(caption As String, description As String)
            If m_Owner.IsDisposed Then Return
            If m_Form Is Nothing OrElse m_Form.IsDisposed Then m_Form = New WaitForm() With {.StartPosition = FormStartPosition.Manual}
            m_Form.SetCaption(caption)
            m_Form.SetDescription(description)
            m_Form.Location = New Point(m_Owner.Left + (m_Owner.Width - m_Form.Width) \ 2, m_Owner.Top + (m_Owner.Height - m_Form.Height) \ 2)
            If Not m_Form.Visible Then m_Form.Show(m_Owner)
            m_Form.Refresh()
        End Sub

        Public Sub Hide()
            If m_Form IsNot Nothing AndAlso Not m_Form.IsDisposed Then m_Form.Hide()
        End Sub

    End Class

End Namespace
