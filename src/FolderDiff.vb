''' <summary>
''' Dialog for picking a source folder and a destination folder to compare. The browse buttons fill
''' each text box through GetFolderName, which shows the shared folder browser with the New Folder
''' button hidden and returns an empty string unless the dialog is confirmed. Compare accepts the
''' choice only when both trimmed paths are non-empty existing directories; otherwise it reports the
''' bad field and focuses it. On success it resets blnCanceled, stores the paths in sFolder and
''' dFolder, and closes the form, and Load puts those stored values back into the boxes the next
''' time the form opens.
''' </summary>
Public Class FolderDiff

    Public Sub New()

        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()

    End Sub


    Friend Shared Function GetFolderName() As String
        Dim f As String = String.Empty
        MDIJalribex.FolderBrowserDialog1.ShowNewFolderButton = False
        Dim r As DialogResult = MDIJalribex.FolderBrowserDialog1.ShowDialog()
        If r = DialogResult.OK Then
            f = MDIJalribex.FolderBrowserDialog1.SelectedPath
        End If
        Return f
    End Function

    Private Sub cmdSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSource.Click
        txtSource.Text = GetFolderName()
    End Sub

    Private Sub cmdDestination_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDestination.Click
        txtDestination.Text = GetFolderName()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub
    Private Function ValidFolder(ByVal fname As String) As Boolean
        If fname <> String.Empty AndAlso System.IO.Directory.Exists(fname) Then
            Return True
        End If
        Return False
    End Function
    Private Sub cmdCompare_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCompare.Click
        If Not ValidFolder(txtSource.Text.Trim) Then
            MessageBox.Show("Source folder name is invalid.", "Invalid Folder")
            txtSource.Focus()
            Exit Sub
        End If
        If Not ValidFolder(txtDestination.Text.Trim) Then
            MessageBox.Show("Destination folder name is invalid.", "Invalid Folder")
            txtDestination.Focus()
            Exit Sub
        End If


        blnCanceled = False
        sFolder = txtSource.Text.Trim
        dFolder = txtDestination.Text.Trim

        Close()

    End Sub

    Private Sub FolderDiff_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtSource.Text = sFolder
        txtDestination.Text = dFolder
    End Sub
End Class
