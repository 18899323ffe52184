' Stand-in for melbemex.exe, the classic interface of the calculation engine. MELBEMEX Studio's
' Tools > Classic Interface (MainForm.mnuClassicInterface_Click) starts it with no arguments and
' the working folder as its current folder, and does not wait for it. The real program cannot be
' had here; this one only opens a window that shows the folder it was started in.

Module ClassicInterface

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Dim form As New Form
        form.Text = "MELBEMEX Classic Interface (stand-in)"
        form.ClientSize = New Size(520, 120)
        form.StartPosition = FormStartPosition.CenterScreen

        Dim label As New Label
        label.Text = "Started in folder:" & vbCrLf & Environment.CurrentDirectory
        label.Dock = DockStyle.Fill
        label.Padding = New Padding(12)
        form.Controls.Add(label)

        Application.Run(form)
    End Sub

End Module
