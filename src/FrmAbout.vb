Public Class FrmAbout

    ''' <summary>
    ''' The link spans the whole label text and carries it as LinkData, which LinkClicked passes to
    ''' Process.Start.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LinkLabel1.Links.Add(0, Me.LinkLabel1.Text.Length, Me.LinkLabel1.Text)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono 6 on Linux cannot shell-open a link, so it goes to the desktop's opener, which
            ' opens a bare "www." address only as a web address.
            System.Diagnostics.Process.Start("xdg-open", "http://" & e.Link.LinkData.ToString)
        End Try
    End Sub


    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub
End Class
