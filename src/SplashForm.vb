''' <summary>
''' Shown by the start-up code while the settings and the library load; it needs neither.
''' </summary>
Public Class SplashForm

    Public Sub New()
        InitializeComponent()
        lblProduct.Text = "MELBEMEX Studio"
        lblVersion.Text = "Version " & MelbemexVersion.FileVersion
        lblCopyright.Text = MelbemexVersion.Copyright
    End Sub

End Class
