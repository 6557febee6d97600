Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A devices folder of the test's own, the Dialog as the program makes it, and answers to the
''' modal windows that a click opens.
''' </summary>
Friend Class Harness
  Implements IDisposable

  Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
  Public Dlg As Dialog
  Public Messages As New List(Of String)

  Public Sub New(Optional ByVal withRadio As Boolean = True)
    If withRadio Then Directory.CreateDirectory(Folder)
    Environment.SetEnvironmentVariable("ACTIVEBLUE_DEVICES", Folder)
  End Sub

  ''' <summary>A device in range; remembered ones go into the device list.</summary>
  Public Sub Device(ByVal name As String, ByVal classDetailed As ActiveBlueDeviceClassDetailed, Optional ByVal remembered As Boolean = False, Optional ByVal authenticated As Boolean = False)
    Directory.CreateDirectory(Path.Combine(Folder, name))
    File.WriteAllText(Path.Combine(Folder, name, "device.txt"), "Name=" & name & vbLf & "Address=" & name & "-id" & vbLf & "ClassDetailed=" & classDetailed.ToString() & vbLf & "PIN=12345" & vbLf)
    If remembered Then File.AppendAllText(Path.Combine(Folder, "remembered.txt"), String.Join(vbTab, name & "-id", name, classDetailed.ToString(), authenticated, "2026-12-01T10:00:00", "2026-12-01T11:00:00") & vbLf)
  End Sub

  Public Function Open() As Dialog
    Dlg = New Dialog()
    Dlg.Show()
    Application.DoEvents()
    Return Dlg
  End Function

  ''' <summary>Clicks row index, then Refresh Devices, which rebuilds the list around it.</summary>
  Public Sub Current(ByVal index As Integer)
    Dlg.lvwDevices.FocusedItem = Dlg.lvwDevices.Items(index)
    Dlg.lvwDevices.Items(index).Selected = True
    Dlg.cmdRefreshDevice.PerformClick()
  End Sub

  Public Sub Wait(ByVal milliseconds As Integer)
    Dim until As Date = Now.AddMilliseconds(milliseconds)
    Do While Now < until
      Application.DoEvents()
      Threading.Thread.Sleep(10)
    Loop
  End Sub

  ''' <summary>Runs act once, from the message loop, as soon as condition holds.</summary>
  Public Shared Sub [When](ByVal condition As Func(Of Boolean), ByVal act As Action)
    Dim timer As New Timer With {.Interval = 10}
    AddHandler timer.Tick, Sub()
                             If condition() Then
                               timer.Dispose()
                               act()
                             End If
                           End Sub
    timer.Start()
  End Sub

  Public Function Row(ByVal index As Integer) As String
    Return String.Join("|", Dlg.lvwDevices.Items(index).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))
  End Function

  ''' <summary>
  ''' Runs click and answers each modal window it opens, in turn, with the next of answers; one
  ''' more is closed, and fails the test. The text of every message box is kept in Messages.
  ''' </summary>
  Public Sub Answer(ByVal click As Action, ByVal ParamArray answers() As Action(Of Form))
    Dim answered As New List(Of Form)
    Dim timer As New Timer With {.Interval = 30}
    AddHandler timer.Tick, Sub()
                             For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                               If f IsNot Dlg AndAlso f.Visible AndAlso Not answered.Contains(f) Then
                                 answered.Add(f)
                                 Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                 If text IsNot Nothing Then Messages.Add(CStr(text.GetValue(f)))
                                 If answered.Count > answers.Length Then f.Close() Else answers(answered.Count - 1)(f)
                               End If
                             Next
                           End Sub
    timer.Start()
    click()
    timer.Dispose()
    Assert.Equal(answers.Length, answered.Count)
  End Sub

  ''' <summary>Clicks the button of a modal window by its caption.</summary>
  Public Shared Function Press(ByVal caption As String) As Action(Of Form)
    Return Sub(f) Controls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
  End Function

  ''' <summary>Picks an entry of the stand-in's device list window, then OK.</summary>
  Public Shared Function Pick(ByVal name As String) As Action(Of Form)
    Return Sub(f)
             Dim list As ListBox = Controls(f).OfType(Of ListBox)().First()
             list.SelectedIndex = list.Items.IndexOf(name)
             Press("OK")(f)
           End Sub
  End Function

  ''' <summary>Answers the Send file dialog with a file.</summary>
  Public Function Choose(ByVal file As String) As Action(Of Form)
    Return Sub(f)
             CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dlg.CommonDialog1Open), ComboBox).Text = file
             Press("Open")(f)
           End Sub
  End Function

  Public Shared Function Type(ByVal text As String) As Action(Of Form)
    Return Sub(f)
             Controls(f).OfType(Of TextBox)().First().Text = text
             Press("OK")(f)
           End Sub
  End Function

  Public Shared Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
    Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    Dlg?.Dispose()
    If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
  End Sub
End Class
