Public NotInheritable Class SplashScreen1
    Private mActivateTimer As Boolean = True

    Public WriteOnly Property ActivateTimer() As Boolean
        Set(ByVal Value As Boolean)
            mActivateTimer = Value
        End Set
    End Property

    Public WriteOnly Property CurrentAction() As String
        Set(ByVal value As String)
            lblFasi.Text = value
            ' Refresh repaints the label at once, so the new text appears even while the caller
            ' keeps the UI thread busy.
            lblFasi.Refresh()
        End Set
    End Property

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set up the dialog text at runtime according to the application's assembly information.  

        'Application title
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            'If the application title is missing, use the application name, without the extension
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Version.Text = System.String.Format("Version {0}", My.Application.Info.Version.ToString())

        'Copyright info
        Copyright.Text = My.Application.Info.Copyright

        Timer1.Interval = 6000
        Timer1.Enabled = mActivateTimer

        Dim frm As New Form
        With frm
            .Opacity = 0
            .Height = 0
            .Width = 0
            .ShowInTaskbar = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Fires 6000 ms after Load when enabled, closing the splash.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub

End Class
