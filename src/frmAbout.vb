' Shows an About window that stands in for the main form. On load it takes the main form's
' position and size and fills the product and company labels. On its first activation it hides the
' main form. On closing it copies its own bounds back and shows the main form again. Load must run
' before Activated, because Load arms the flag that Activated checks.
Imports System.ComponentModel

Public Class frmAbout

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Close()
    End Sub

    Private Sub lnkHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkHomePage.Click
        Dim psi As New System.Diagnostics.ProcessStartInfo()
        psi.FileName = "http://www.melsatec-soft.com/japan/"
        System.Diagnostics.Process.Start(psi)
    End Sub

    Private Sub lnkSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkSupport.Click
        Dim psi As New System.Diagnostics.ProcessStartInfo()
        psi.FileName = "http://www.melsatec-soft.com/japan/pubwiki.cgi?DoingLog"
        System.Diagnostics.Process.Start(psi)
    End Sub

    ''' <summary>
    ''' Only Load sets this flag and the first Activated clears it, so the main form is hidden once
    ''' per opening.
    ''' </summary>
    Dim firstrun As Boolean

    Private Sub frmAbout_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the window regains focus, so without the flag the main form
        ' would be hidden again on every reactivation.
        If firstrun Then
            frmMain.Hide()
            firstrun = False
        End If
    End Sub

    Private Sub frmAbout_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Copying the bounds back makes the main form reappear wherever the user moved or resized
        ' this window.
        frmMain.Top = Me.Top
        frmMain.Left = Me.Left
        frmMain.Width = Me.Width
        frmMain.Height = Me.Height
        frmMain.Show()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Matching the main form's bounds here makes this window appear exactly in its place.
        Me.Top = frmMain.Top
        Me.Left = frmMain.Left
        Me.Width = frmMain.Width
        Me.Height = frmMain.Height

        lblProductName.Text = ABOUT_PRODUCTNAME
        lblCompany.Text = ABOUT_COMPANY

        firstrun = True
    End Sub
End Class
