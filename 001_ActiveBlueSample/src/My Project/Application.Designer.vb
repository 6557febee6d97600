Namespace My

  Partial Friend Class MyApplication

    'The window the program starts with.
    Protected Overrides Sub OnCreateMainForm()
      Me.MainForm = Global.ActiveBlueSample.Dialog
    End Sub

  End Class

End Namespace
