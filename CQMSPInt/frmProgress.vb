Partial Public Class frmProgress
  Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' Calls on this are late-bound, so the actor must expose OnStart and OnStop taking this form,
  ''' and must be set before Start is clicked.
  ''' </summary>
  Private mvarActor As Object
  Private mvarStarted As Boolean

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Internationalize the text fields.
    I18N.InternationalizeForm(Me)

    'Set the text strings.
    PopulateTextFields()

    'Set the "both" radio button to be active and the "CQ only" and "MS Project only" buttons to be inactive.
    rbtnBoth.Checked = True
    rbtnCQOnly.Checked = False
    rbtnMSPOnly.Checked = False

    'Set the verbose logging checkbox to be inactive.
    cbxVerbose.Checked = False

    'Set the visibility properties of the logging RichTextBoxes.
    rtbLogVerbose.Visible = False
    rtbLog.Visible = True

    'Initialize the started flag.
    mvarStarted = False

    'Hide the help button.
    btnHelp.Hide()
  End Sub

  Public Property Actor() As Object
    Get
      Actor = mvarActor
    End Get
    Set(ByVal Value As Object)
      mvarActor = Value
    End Set
  End Property
  'Set the text strings.
  Private Sub PopulateTextFields()
    Me.Text = I18N.ResString("strImportMenu")
    btnStartStop.Text = I18N.ResString("strStart")
    btnClose.Text = I18N.ResString("strClose")
    btnHelp.Text = I18N.ResString("strHelp")
    btnSaveLog.Text = I18N.ResString("strSaveLog")

    'Set the verbosity option.
    cbxVerbose.Text = I18N.ResString("strBeVerbose")

    'Set the progress field.
    ProgGroup.Text = I18N.ResString("strProgress")

    'Clear the log.
    rtbLog.Text = ""

    'Set the update source fields.
    rbtnBoth.Text = I18N.ResString("strUpdateBoth")
    rbtnCQOnly.Text = I18N.ResString("strUpdateCQOnly")
    rbtnMSPOnly.Text = I18N.ResString("strUpdateMSPOnly")

  End Sub

  'The user has clicked on the start/stop button. Handle it!
  Private Sub btnStartStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartStop.Click
    If Not mvarStarted Then
      ' Disabling first resets the countdown; the run starts on the next tick, after this click
      ' handler has returned.
      ProgTimer.Enabled = False  'Starts the thing
      ProgTimer.Interval = 1
      ProgTimer.Enabled = True
    Else
      mvarActor.OnStop(Me)
    End If
  End Sub
  'The user has clicked on the close button. Handle it!
  Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
    ' Close only hides the form; it is not disposed here.
    Me.Hide()
  End Sub
  'The user has clicked on the help button. Handle it!
  Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    MsgBox("Help!", MsgBoxStyle.OkOnly, I18N.ResString("strAppName"))
  End Sub
  'The user has clicked on the "Save Log" button. Handle it!
  Private Sub btnSaveLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveLog.Click
    'Save the log. This code is a C&P from Microsoft Knowledge Base Article 812424, http://support.microsoft.com/default.aspx?scid=KB;EN-US;312424&Product=vbs.

    Dim dlgSaveDialog As New SaveFileDialog
    Dim verboseOutput As Boolean

    'Set the inital directory, filter and other properties.
    dlgSaveDialog.InitialDirectory = "C:\"
    dlgSaveDialog.Filter = I18N.ResString("strRichTextFile") + " (*.rtf)|*.rtf"
    dlgSaveDialog.RestoreDirectory = True
    dlgSaveDialog.AddExtension = True

    'Show the dialog and save the contents of the RichTextBox.
    If dlgSaveDialog.ShowDialog() = DialogResult.OK Then        'Display the Save dialog box.
      'The RTBs cannot be modified when they are not visible; for this reason, we make the verbose log visible before the save.

      verboseOutput = rtbLogVerbose.Visible
      ' The verbose log is always the one saved, whichever box is showing; its visibility is
      ' restored afterwards.
      rtbLogVerbose.Visible = True
      rtbLogVerbose.SaveFile(dlgSaveDialog.FileName)          'Saves the contents of the RichTextBox as a RichText file.
      rtbLogVerbose.Visible = verboseOutput

    End If
  End Sub
  'The timer has ticked. Handle it!
  Private Sub ProgTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgTimer.Tick
    Dim Caption As String

    'The timer ticks and forms show when nothing else is happening.
    'If we have a pending start, and we're not started, start!
    If Not mvarStarted Then

      ' The caption is kept without the "working" suffix so the "done" text replaces it instead of
      ' stacking.
      Caption = Me.Text

      'Clear the RTBs.
      rtbLog.Clear()          'The easy way.
      rtbLogVerbose.Clear()

      'Turn off the callback-created event.
      ProgTimer.Enabled = False

      'Enable the tickless multitasking setting.
      ProgTimer.Interval = 1

      'Write the opening message to the windows.
      Me.Text = Me.Text & " - " & I18N.ResString("strWorking")

      'Actually start synchronizing things, and wait for this method to return. <- WARNING!
      mvarStarted = True
      ' Saving or closing is blocked while the run is in progress.
      btnSaveLog.Enabled = False
      btnClose.Enabled = False
      btnStartStop.Text = I18N.ResString("strStop")

      ' OnStart runs on the UI thread, so the rest of this handler waits until it returns. Until
      ' then mvarStarted stays True and a click on Start/Stop calls OnStop instead of starting
      ' again. An error that escapes it is logged, and the controls are reset all the same.
      Try
        mvarActor.OnStart(Me)
      Catch
        LogMessage(I18N.ResStringFormatted("errGeneral", Err.Number, Err.Description) & vbCrLf)
      End Try

      'Reset the various controls.
      mvarStarted = False
      btnSaveLog.Enabled = True   'Re-enable the unbuttons we buttoned.
      btnClose.Enabled = True

      'Inform the user that syhncing is done.
      Me.Text = Caption & " - " & I18N.ResString("strDone")
      ' The text goes back to Start, but the button is disabled just below, so each form instance
      ' runs only once.
      btnStartStop.Text = I18N.ResString("strStart")

      'Disable the start-stop button.
      btnStartStop.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Always returns Nothing.
  ''' </summary>
  Function LogMessage(ByVal str As String, Optional ByVal VerboseOnly As Boolean = False)
    'Puts a message into the log RTBs.

    If Not VerboseOnly Then
      rtbLog.Text = rtbLog.Text & str
    End If

    ' Every message reaches the verbose log; messages are appended as given, so the caller
    ' supplies any line breaks.
    rtbLogVerbose.Text = rtbLogVerbose.Text & str

    'We're done here.
    LogMessage = Nothing
  End Function

  Private Sub cbxVerbose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxVerbose.CheckedChanged
    'Shows the verbose log and hides the terse log when the verbose option is selected
    'and vice versa when it is not. The parent form is responsible for filling the
    'two different text boxes.

    If cbxVerbose.Checked Then
      rtbLogVerbose.Visible = True
      rtbLog.Visible = False
    Else
      rtbLogVerbose.Visible = False
      rtbLog.Visible = True
    End If
  End Sub
End Class
