' Stand-in for DevExpress.XtraSplashScreen and DevExpress.XtraWaitForm: SplashScreenManager shows
' and closes the program's wait forms (WaitForm descendants with a ProgressPanel) on the calling
' thread, so that nothing touches the UI from another thread.
Namespace XtraWaitForm
    ''' <summary>Base of the program's wait forms; SetCaption and SetDescription are overridden to
    ''' pass the texts to the form's progress panel.</summary>
    Public Class WaitForm
        Inherits XtraEditors.XtraForm
        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
        End Sub
        Public Overridable Sub SetCaption(caption As String)
        End Sub
        Public Overridable Sub SetDescription(description As String)
        End Sub
        Public Overridable Sub ProcessCommand(cmd As [Enum], arg As Object)
        End Sub
    End Class

    ''' <summary>Draws an activity mark, the caption in bold and the description below it.</summary>
    Public Class ProgressPanel
        Inherits Control
        Private m_caption As String = "Please Wait", m_description As String = "Loading ..."
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public Property BarAnimationElementThickness As Integer = 2
        Public Property AutoHeight As Boolean
        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub
        Public Property Caption As String
            Get
                Return m_caption
            End Get
            Set(value As String)
                m_caption = value : Refresh()
            End Set
        End Property
        Public Property Description As String
            Get
                Return m_description
            End Get
            Set(value As String)
                m_description = value : Refresh()
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            If Appearance.Options.UseBackColor Then g.Clear(Appearance.BackColor) Else g.Clear(BackColor)
            Dim h = Height \ 2
            ' The arc's start angle comes from TickCount only when the panel is painted, and no
            ' timer repaints it, so the mark moves only when something refreshes the panel, unlike
            ' the DevExpress progress panel, which animates by itself.
            Using p As New Pen(Color.SteelBlue, Math.Max(2, BarAnimationElementThickness * 2))
                g.DrawArc(p, 10, h - 14, 28, 28, (Environment.TickCount \ 10) Mod 360, 270)
            End Using
            Using bold As New Font(Font, FontStyle.Bold), b As New SolidBrush(ForeColor)
                g.DrawString(m_caption, bold, b, 48, h - bold.Height)
                g.DrawString(m_description, Font, b, 48, h + 1)
            End Using
        End Sub
    End Class
End Namespace

Namespace XtraSplashScreen
    Public Class SplashScreenManager
        Inherits Component
        Private m_form As Form
        Private Shared s_default As SplashScreenManager

        ''' <summary>The manager of the open wait form; Nothing while none is open.</summary>
        Public Shared ReadOnly Property [Default] As SplashScreenManager
            Get
                Return s_default
            End Get
        End Property

        ''' <summary>
        ''' useFadeIn and useFadeOut are ignored in this stub, so the form appears and goes at once,
        ''' unlike DevExpress, which fades the form in and out when they are True.
        ''' </summary>
        Public Shared Sub ShowForm(splashFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean)
            ShowForm(Nothing, splashFormType, useFadeIn, useFadeOut, True)
        End Sub
        Public Shared Sub ShowForm(parentForm As Form, splashFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean, throwExceptionIfAlreadyOpened As Boolean)
            If s_default IsNot Nothing Then
                If throwExceptionIfAlreadyOpened Then Throw New InvalidOperationException("A splash form is already open.")
                Return
            End If
            Dim f = DirectCast(Activator.CreateInstance(splashFormType), Form)
            Dim over = If(parentForm, Form.ActiveForm)
            Dim area = If(over IsNot Nothing AndAlso over.Visible, over.Bounds, Screen.PrimaryScreen.WorkingArea)
            f.StartPosition = FormStartPosition.Manual
            f.Location = New Point(area.X + (area.Width - f.Width) \ 2, area.Y + (area.Height - f.Height) \ 2)
            f.TopMost = True
            f.Show()
            Application.DoEvents()
            f.Refresh()
            s_default = New SplashScreenManager With {.m_form = f}
        End Sub

        Public Shared Sub CloseForm()
            CloseForm(True, False)
        End Sub
        Public Shared Sub CloseForm(throwExceptionIfAlreadyClosed As Boolean)
            CloseForm(throwExceptionIfAlreadyClosed, False)
        End Sub
        ''' <summary>
        ''' waitForSplashFormClose is ignored: the form is closed and disposed before this returns
        ''' whatever it says, whereas DevExpress, whose form runs on its own thread, waits for it to
        ''' close only when this is True.
        ''' </summary>
        Public Shared Sub CloseForm(throwExceptionIfAlreadyClosed As Boolean, waitForSplashFormClose As Boolean)
            If s_default Is Nothing Then
                If throwExceptionIfAlreadyClosed Then Throw New InvalidOperationException("No splash form is open.")
                Return
            End If
            Dim f = s_default.m_form
            s_default = Nothing
            f.Close()
            f.Dispose()
        End Sub

        Public Sub SetWaitFormCaption(caption As String)
            TryCast(m_form, XtraWaitForm.WaitForm)?.SetCaption(caption)
            m_form.Refresh()
        End Sub
        Public Sub SetWaitFormDescription(description As String)
            TryCast(m_form, XtraWaitForm.WaitForm)?.SetDescription(description)
            m_form.Refresh()
        End Sub
    End Class
End Namespace
