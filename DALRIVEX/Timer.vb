Public Class Timer

    ''' <summary>
    ''' The interval shown when the dialog opens, and the one chosen after OK; -1 after Cancel.
    ''' </summary>
    Public iInterval As Integer = 5

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Timer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        udInterval.Value = iInterval
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        iInterval = udInterval.Value
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        iInterval = -1
    End Sub
End Class
