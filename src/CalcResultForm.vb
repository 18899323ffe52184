Public Class CalcResultForm

    ''' <summary>
    ''' butClose and RichTextBox1 exist only after InitializeComponent returns.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
