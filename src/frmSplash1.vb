''' <summary>
''' Splash form. Any click on the form or its wired labels, or any key press, disposes it at once.
''' KeyPreview is set, so keys reach the form first.
''' </summary>
Public NotInheritable Class frmSplash1

    ''' <summary>
    ''' The value is 4000 ms, so the closing wait runs four seconds from Load.
    ''' </summary>
    Private Const Four_SECs As Short = 4000 'Delay in milliseconds
    Private Start As Integer 'Starting time

    ''' <summary>
    ''' timeGetTime returns milliseconds since Windows started.
    ''' </summary>
    Public Declare Function TimeGetTime Lib "WINMM.DLL" Alias "timeGetTime" () As Integer

    Private Sub frmSplash1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click

        ' Close the Splash Screen when clicked.
        Me.Dispose(True)

    End Sub
    Private Sub frmSplash1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' On the Off Chance A Key Gets pressed, close this form
        Me.Dispose(True)

        ' KeyChar is written back unchanged. Only a NUL character is marked handled.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub frmSplash1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Center the Form
        Me.Left = CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
        Me.Top = CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)

        ' Get the Starting Time
        Start = TimeGetTime

    End Sub
    Private Sub frmSplash1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Only a Tag of "Start Prog" makes closing wait. A Tag of Nothing compares as empty and
        ' closes at once.
        If Me.Tag <> "Start Prog" Then
            Exit Sub
        End If
        ' DoEvents keeps the window painting and answering input while the loop spins. If 4000 ms
        ' have already passed since Load, it does not loop.
        Do While TimeGetTime <= Start + Four_SECs
            System.Windows.Forms.Application.DoEvents()
        Loop
        ' Clearing Tag makes any later close skip the wait.
        Me.Tag = ""
    End Sub
    Private Sub imgLogo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub

    Private Sub Label1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label1.Click
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub
    Private Sub Label3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label3.Click
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub
    Private Sub Label4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label4.Click
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub
    Private Sub Label5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub
    Private Sub Label6_Click()
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub
    Private Sub lblProductName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblProductName.Click
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub
    Private Sub lblVersion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblVersion.Click
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub
    Private Sub ProductLicensed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' What ever time elapses, close this form on any click from the user.
        Me.Dispose(True)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the address through the shell's default handler. The splash stays open.
        Process.Start("http://www.vendor.example/contact-us/10-customprogramming")
    End Sub
End Class
