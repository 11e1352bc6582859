''' <summary>
''' Shows the program's name and version and to whom this copy is registered. OK closes it.
''' </summary>
Public Class AboutDlg

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub AboutDlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblApp.Text = RMConstants.GetAppName()
        lblVersion.Text = "Version: " + RMConstants.GetVersion()
        If RMConstants.IsRegistered Then
            lblRegistered.Text = "Registered to: " + RMConstants.RegisteredTo
        Else
            lblRegistered.Text = "UNREGISTERED"
        End If
    End Sub

End Class
