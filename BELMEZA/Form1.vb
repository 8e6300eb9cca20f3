Public Class Form1

    ''' <summary>
    ''' Controls exist only after InitializeComponent runs, so further setup belongs after it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
