''' <summary>
''' Every dismissal closes the dialog. Closing a form shown with ShowDialog hides it without
''' disposing it, so it can be shown again; under Mono, hiding it alone ends ShowDialog but leaves
''' the main window disabled.
''' </summary>
Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
      Me.Close()
    End Sub


    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Set up the dialog text at runtime according to the application's assembly information (EG, as set in the Project->Properties window).

      ' Application title
      If My.Application.Info.Title <> "" Then
        ApplicationTitle.Text = My.Application.Info.Title
      Else
        ' If the application title is missing, use the application name, without the extension
        ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
      End If

      ' Format the version information using the text set into the Version control at design time as the
      '  formatting string.  This allows for effective localization if desired.
      Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)

      ' Copyright info
      Copyright.Text = My.Application.Info.Copyright & vbCrLf & "Licenced Free Software (GNU GPL)"

    End Sub

    Private Sub ApplicationTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplicationTitle.Click
      Me.Close()
    End Sub

    Private Sub DetailsLayoutPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailsLayoutPanel.Click
      Me.Close()
    End Sub

    Private Sub Version_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Version.Click
      Me.Close()
    End Sub

    Private Sub Copyright_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copyright.Click
      Me.Close()
    End Sub

    ''' <summary>
    ''' A click on a child control is not passed on to its parent, so every label and panel covering
    ''' the window needs its own Close handler, and so will any control added over the picture.
    ''' </summary>
    Private Sub MainLayoutPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainLayoutPanel.Click
      Me.Close()


    End Sub


  End Class
