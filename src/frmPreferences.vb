' A preferences dialog for shared settings that live outside this form. On load it copies each
' setting into a control. OK reads the controls back into those settings, writes each one with
' SaveSetting under the application's product name in the "Preference" section, then closes.
' Cancel closes without touching either the settings or what is saved. Because the form never
' keeps its own copy, every opening shows the current settings again.
Imports Jalribex.DifferenceEngine

Public Class frmPreferences


    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CmboNLinesInBlockText.Text = CStr(NLinesInBlockText)
        Me.ChkIncludeComments.Checked = BlnIncludeComments
        Me.ChkMatchCase.Checked = BlnMatchCase
        Me.ChkIncludeSubFolder.Checked = BlnIncludeSubFolder
        Me.ChkIncludeSubFolder_Diff.Checked = BlnIncludeSubFolder_Diff
        Me.chkBinary.Checked = BlnBinary
        Me.TxtFileExtensions.Text = StrFileExtensions
        Me.txtExtension.Text = StrFileExtensions_DuplicateFile
        Me.TxtMaxNoOfFile.Text = CStr(NMaxNoOfFile)
        Me.ChkIncludeDesignerFile.Checked = BlnIncludeDesignerFile

        ' Exactly one speed option is checked only if tDifflevel is one of these three values. If
        ' none matches, OK treats the choice as Slow.
        Me.rbFast.Checked = tDifflevel = DiffEngineLevel.Fast
        Me.rbMedium.Checked = tDifflevel = DiffEngineLevel.Medium
        Me.rbSlow.Checked = tDifflevel = DiffEngineLevel.Slow

        ' The same rule holds for both size units: any stored unit other than 1, 1024 or 1048576
        ' leaves every option unchecked, and OK then saves 1024 * 1024.
        Me.rdbLUnit.Checked = (minFileSizeUnit = 1)
        Me.rdbLKilo.Checked = (minFileSizeUnit = 1024)
        Me.rdbLMega.Checked = (minFileSizeUnit = 1024 * 1024)
        ' A negative minFileSize leaves nmMin at the value the form starts with.
        If minFileSize >= 0 Then Me.nmMin.Value = minFileSize

        ' Long.MaxValue is the "no maximum" value that OK writes, so it shows as the form's
        ' starting value rather than a huge number.
        If maxFileSize > 0 And maxFileSize < Long.MaxValue Then
            Me.nmMax.Value = maxFileSize
        End If
        Me.rdbMUnit.Checked = (maxFileSizeUnit = 1)
        Me.rdbMKilo.Checked = (maxFileSizeUnit = 1024)
        Me.rdbMMega.Checked = (maxFileSizeUnit = 1024 * 1024)

    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' Any error jumps to RFerror with the dialog still open. Globals assigned before the failing
        ' line keep their new values, but nothing is saved.
        On Error GoTo RFerror
        ' A picked list item or a typed number counts; typed text that is not a number jumps to
        ' RFerror.
        NLinesInBlockText = CInt(Me.CmboNLinesInBlockText.Text)
        BlnIncludeComments = Me.ChkIncludeComments.Checked
        BlnMatchCase = Me.ChkMatchCase.Checked
        StrFileExtensions = Me.TxtFileExtensions.Text
        StrFileExtensions_DuplicateFile = Me.txtExtension.Text
        ' Blank or non-numeric text falls back to 200.
        If IsNumeric(Me.TxtMaxNoOfFile.Text) = False Then
            NMaxNoOfFile = 200
        Else
            ' IsNumeric accepts text such as "2.5" (CInt gives 2) or values beyond the Integer
            ' range, where CInt raises and jumps to RFerror.
            NMaxNoOfFile = CInt(Me.TxtMaxNoOfFile.Text)
        End If
        ' A parsed value of zero or below also becomes 200, so "0" or "-5" both give 200.
        If NMaxNoOfFile < 1 Then
            NMaxNoOfFile = 200
        End If

        BlnIncludeDesignerFile = Me.ChkIncludeDesignerFile.Checked

        BlnIncludeSubFolder = Me.ChkIncludeSubFolder.Checked
        BlnIncludeSubFolder_Diff = Me.ChkIncludeSubFolder_Diff.Checked

        BlnBinary = Me.chkBinary.Checked

        If Me.rbFast.Checked Then
            tDifflevel = DiffEngineLevel.Fast
        ElseIf Me.rbMedium.Checked Then
            tDifflevel = DiffEngineLevel.Medium
        Else
            tDifflevel = DiffEngineLevel.Slow
        End If

        ' The Else branch covers both the Mega option and the case where no option is checked.
        If Me.rdbLUnit.Checked Then : minFileSizeUnit = 1
        ElseIf Me.rdbLKilo.Checked Then : minFileSizeUnit = 1024
        Else : minFileSizeUnit = 1024 * 1024
        End If

        ' Fix truncates the Decimal, so 2.7 is stored as 2. The count is stored as entered, and
        ' its unit is kept separately in minFileSizeUnit.
        If Me.nmMin.Value >= 0 Then minFileSize = CLng(Fix(Me.nmMin.Value))

        ' When nmMax is 0, there is no maximum: maxFileSize becomes Long.MaxValue.
        If Me.nmMax.Value > 0 Then maxFileSize = CLng(Fix(Me.nmMax.Value)) Else maxFileSize = Long.MaxValue

        If Me.rdbMUnit.Checked Then : maxFileSizeUnit = 1
        ElseIf Me.rdbMKilo.Checked Then : maxFileSizeUnit = 1024
        Else : maxFileSizeUnit = 1024 * 1024
        End If

        ' Saving starts only after every setting has been assigned. Booleans go through CInt, so
        ' True is saved as "-1" and False as "0". The difference level is saved as its numeric
        ' enum value.
        SaveSetting(Application.ProductName, "Preference", "NLinesInBlockText", CStr(NLinesInBlockText))
        SaveSetting(Application.ProductName, "Preference", "BlnIncludeComments", CStr(CInt(BlnIncludeComments)))
        SaveSetting(Application.ProductName, "Preference", "BlnMatchCase", CStr(CInt(BlnMatchCase)))
        SaveSetting(Application.ProductName, "Preference", "StrFileExtensions", StrFileExtensions)
        SaveSetting(Application.ProductName, "Preference", "StrFileExtensions_DuplicateFile", StrFileExtensions_DuplicateFile)
        SaveSetting(Application.ProductName, "Preference", "NMaxNoOfFile", CStr(NMaxNoOfFile))
        SaveSetting(Application.ProductName, "Preference", "BlnIncludeDesignerFile", CStr(CInt(BlnIncludeDesignerFile)))
        SaveSetting(Application.ProductName, "Preference", "BlnIncludeSubFolder", CStr(CInt(BlnIncludeSubFolder)))
        SaveSetting(Application.ProductName, "Preference", "BlnIncludeSubFolder_Diff", CStr(CInt(BlnIncludeSubFolder_Diff)))
        SaveSetting(Application.ProductName, "Preference", "BlnBinary", CStr(CInt(BlnBinary)))
        SaveSetting(Application.ProductName, "Preference", "tDifflevel", CStr(CInt(tDifflevel)))
        SaveSetting(Application.ProductName, "Preference", "minFileSize", CStr(minFileSize))
        SaveSetting(Application.ProductName, "Preference", "maxFileSize", CStr(maxFileSize))
        SaveSetting(Application.ProductName, "Preference", "minFileSizeUnit", CStr(minFileSizeUnit))
        SaveSetting(Application.ProductName, "Preference", "maxFileSizeUnit", CStr(maxFileSizeUnit))

        Me.Close()
        ' Exit Sub keeps a successful run from falling through into the error handler.
        Exit Sub
RFerror:
        JalribexError()
    End Sub

    ''' <summary>
    ''' Anything edited in the dialog is discarded, and the next load refills the controls from the
    ''' unchanged settings.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

End Class
