''' <summary>
''' Help > About: the program's name, version, description and copyright from its assembly.
''' </summary>
Public Class frmAboutBox
    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Caption and labels come from the assembly attributes through My.Application.Info, so
        ' they change with the project's assembly settings, not here.
        Me.Icon = My.Resources.MoonStar1
        Me.Text = "About " & My.Application.Info.Title
        lblProduct.Text = My.Application.Info.ProductName
        ' Version.ToString writes every component the version defines, joined by dots.
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
        lblDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub
End Class
