Option Strict On
Option Explicit On

Public NotInheritable Class SplashScreenMain

    ''' <summary>
    ''' The designer text of Version is the format string, so this can only run once. An empty
    ''' assembly Title falls back to the assembly name without extension.
    ''' </summary>
    Private Sub SplashScreen1_Load(sender As Object, e As EventArgs) Handles Me.Load

        '  Set up the dialog text at runtime according to the application's assembly information.

        'Application title
        Me.ApplicationTitle.Text = If(My.Application.Info.Title <> "", My.Application.Info.Title, System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName))

        '  Format the version information using the text set into the Version control at design time as the
        '  formatting string.  This allows for effective localization if desired.
        Me.Version.Text = System.String.Format(Me.Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
    End Sub

    Private Sub MainLayoutPanel_Paint(sender As Object, e As PaintEventArgs) Handles MainLayoutPanel.Paint

    End Sub

    Private Sub Version_Click(sender As Object, e As EventArgs) Handles Version.Click

    End Sub
End Class
