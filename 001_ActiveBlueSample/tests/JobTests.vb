''' <summary>One test a job of ../shared/JOBS.md, through the Dialog as the program makes it.</summary>
Public Class JobTests

  ''' <summary>
  ''' Two setups in one test: a machine with a devices folder, and one whose folder is never
  ''' created, so the environment variable points at a path that does not exist.
  ''' </summary>
  <Fact>
  Public Sub Start()
    Using h As New Harness()
      ' Phone is written to remembered.txt as well as its folder, while Headset only gets a
      ' folder, so it is in range but not remembered.
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      h.Device("Headset", ActiveBlueDeviceClassDetailed.abdcd_AV_WearableHeadset)
      ' Only the remembered device is expected in the list; a device that is merely in range is
      ' left out.
      Assert.Equal(1, h.Open().lvwDevices.Items.Count)
    End Using
    Using h As New Harness(withRadio:=False)
      Dim dlg = h.Open()
      Assert.Equal("Bluetooth not available on this system", dlg.Label1.Text)
      ' Only the form's direct child controls are checked, sorted by name, so every other button,
      ' list and check box must be disabled.
      Assert.Equal({"cmdAbout", "cmdExit"}, dlg.Controls.Cast(Of Control)().Where(Function(c) c.Enabled).Select(Function(c) c.Name).OrderBy(Function(n) n))
    End Using
  End Sub

  ''' <summary>
  ''' Two remembered devices, and only Laptop marked authenticated, check the row text and the
  ''' button states before and after a row is picked.
  ''' </summary>
  <Fact>
  Public Sub DeviceList()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      h.Device("Laptop", ActiveBlueDeviceClassDetailed.abdcd_Computer_Laptop, True, True)
      Dim dlg = h.Open()
      ' The expected last-used text is the second of the two times that Device writes into
      ' remembered.txt, formatted as a short date and a long time.
      Dim used As String = Strings.Format(#12/1/2026 11:00:00 AM#, "Short Date") & ", " & Strings.Format(#12/1/2026 11:00:00 AM#, "Long Time")
      ' Column 3 is copied from the dialog itself, so only the other seven columns are really
      ' checked; the second YES is the authentication column (index 6) that Device set for Laptop.
      Assert.Equal("Laptop|Computer|Laptop|" & dlg.lvwDevices.Items(1).SubItems(3).Text & "|" & used & "|YES|YES|NO", h.Row(1))
      Assert.Equal("- none -", dlg.txtDevice.Text)
      Assert.False(dlg.cmdDeviceProperties.Enabled)
      Assert.True(dlg.cmdSelectDevice.Enabled)
      ' Current selects the row and then refreshes, so the asserts below show that the selection
      ' and the device text survive a rebuild of the list.
      h.Current(1)
      Assert.True(dlg.lvwDevices.Items(1).Selected)
      Assert.Equal("Laptop", dlg.txtDevice.Text)
      Assert.True(dlg.cmdSendFile.Enabled And dlg.cmdRemoveDevice.Enabled)
    End Using
  End Sub

  ''' <summary>
  ''' Auto refresh is turned off so that the list changes only on the explicit clicks below.
  ''' </summary>
  <Fact>
  Public Sub RefreshDevices()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      dlg.chkAutoRefresh.CheckState = CheckState.Unchecked
      ' Deleting the folder takes Phone out of range while its line in remembered.txt stays.
      Directory.Delete(Path.Combine(h.Folder, "Phone"), True)
      dlg.cmdRefreshDevice.PerformClick()
      ' The row is marked by hand so the next assert can tell whether a refresh with the device
      ' gone touches the list; the test expects it left as it is.
      dlg.lvwDevices.Items(0).Text = "left alone"
      dlg.cmdRefreshDevice.PerformClick()
      Assert.Equal("left alone", dlg.lvwDevices.Items(0).Text)
      ' Phone comes back in range with a different class and without a second line in
      ' remembered.txt.
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_Cellular)
      dlg.cmdRefreshDevice.PerformClick()
      ' "Phone|Phone|Cellular" is 5+1+5+1+8 = 20 characters, so the prefix covers name, class and
      ' detailed class, which proves the row was rebuilt with the new class.
      Assert.Equal("Phone|Phone|Cellular", h.Row(0).Substring(0, 20))
    End Using
  End Sub

  ''' <summary>
  ''' Each Wait pumps the message loop for 1.5 seconds so the dialog's own auto refresh can run
  ''' without any click.
  ''' </summary>
  <Fact>
  Public Sub AutoRefreshDevices()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      h.Device("Laptop", ActiveBlueDeviceClassDetailed.abdcd_Computer_Laptop, True)
      h.Wait(1500)
      Assert.Equal(2, dlg.lvwDevices.Items.Count)
      ' Rewriting only device.txt with a new name is a name change, not a device added or removed.
      File.WriteAllText(Path.Combine(h.Folder, "Phone", "device.txt"), "Name=Renamed" & vbLf & "Address=Phone-id" & vbLf & "ClassDetailed=abdcd_Phone_SmartPhone")
      ' A rebuild would overwrite this hand-set column, so keeping it (asserted below) shows that
      ' a rename updates the rows in place.
      dlg.lvwDevices.Items(0).SubItems(5).Text = "row update"
      h.Wait(1500)
      Assert.Equal("Renamed", dlg.lvwDevices.Items(0).Text)
      Assert.Equal("row update", dlg.lvwDevices.Items(0).SubItems(5).Text)
      ' With auto refresh off, the third remembered device must not appear however long the loop
      ' runs.
      dlg.chkAutoRefresh.CheckState = CheckState.Unchecked
      h.Device("Headset", ActiveBlueDeviceClassDetailed.abdcd_AV_WearableHeadset, True)
      h.Wait(1500)
      Assert.Equal(2, dlg.lvwDevices.Items.Count)
    End Using
  End Sub

  ''' <summary>
  ''' Each Add Device window is inspected and cancelled; its list entries are sorted so the
  ''' comparison does not depend on order.
  ''' </summary>
  <Fact>
  Public Sub SupportUnknownDevices()
    Using h As New Harness()
      h.Device("Gadget", ActiveBlueDeviceClassDetailed.abdcd_Uncategorized)
      h.Device("Headset", ActiveBlueDeviceClassDetailed.abdcd_AV_WearableHeadset)
      Dim dlg = h.Open()
      Dim offered As New List(Of String)
      Dim look As Action(Of Form) = Sub(f)
                                      offered.Add(String.Join(",", Harness.Controls(f).OfType(Of ListBox)().First().Items.Cast(Of String)().OrderBy(Function(n) n)))
                                      Harness.Press("Cancel")(f)
                                    End Sub
      h.Answer(Sub() dlg.cmdAddDevice.PerformClick(), look)
      dlg.chkSupportUnknownDevices.CheckState = CheckState.Checked
      h.Answer(Sub() dlg.cmdAddDevice.PerformClick(), look)
      ' Without the check box only the classified Headset is offered; with it, the uncategorized
      ' Gadget is offered too.
      Assert.Equal({"Headset", "Gadget,Headset"}, offered)
    End Using
  End Sub

  <Fact>
  Public Sub About()
    Using h As New Harness()
      Dim dlg = h.Open()
      ' Answer records the message box text through its private field, which is how Messages(0)
      ' gets the About text.
      h.Answer(Sub() dlg.cmdAbout.PerformClick(), Harness.Press("OK"))
      Assert.Contains("ActiveBlue", h.Messages(0))
    End Using
  End Sub

  <Fact>
  Public Sub AddDevice()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      h.Device("Headset", ActiveBlueDeviceClassDetailed.abdcd_AV_WearableHeadset)
      Dim dlg = h.Open()
      ' Cancelling the add window must leave the list at the one remembered device.
      h.Answer(Sub() dlg.cmdAddDevice.PerformClick(), Harness.Press("Cancel"))
      Assert.Equal(1, dlg.lvwDevices.Items.Count)
      ' Picking Headset appends it as the second row.
      h.Answer(Sub() dlg.cmdAddDevice.PerformClick(), Harness.Pick("Headset"))
      Assert.Equal("Headset", dlg.lvwDevices.Items(1).Text)
    End Using
  End Sub

  <Fact>
  Public Sub SelectDevice()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      h.Device("Laptop", ActiveBlueDeviceClassDetailed.abdcd_Computer_Laptop, True)
      Dim dlg = h.Open()
      ' Cancelling leaves the current device at its placeholder text.
      h.Answer(Sub() dlg.cmdSelectDevice.PerformClick(), Harness.Press("Cancel"))
      Assert.Equal("- none -", dlg.txtDevice.Text)
      h.Answer(Sub() dlg.cmdSelectDevice.PerformClick(), Harness.Pick("Laptop"))
      Assert.Equal("Laptop", dlg.txtDevice.Text)
      ' Picking through the select window must also select the matching row in the list.
      Assert.True(dlg.lvwDevices.Items(1).Selected)
    End Using
  End Sub

  <Fact>
  Public Sub SelectInTheList()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      h.Device("Laptop", ActiveBlueDeviceClassDetailed.abdcd_Computer_Laptop, True, True)
      Dim dlg = h.Open()
      h.Current(1)
      Assert.Equal("Laptop", dlg.txtDevice.Text)
      Assert.True(dlg.cmdRemoveDevice.Enabled)
      ' Selecting in the list directly, with no refresh, must update the device text and the
      ' buttons at once.
      dlg.lvwDevices.FocusedItem = dlg.lvwDevices.Items(0)
      dlg.lvwDevices.Items(0).Selected = True
      Assert.Equal("Phone", dlg.txtDevice.Text)
      ' Remove is expected enabled for Laptop, which was marked authenticated, and disabled for
      ' Phone, which was not.
      Assert.False(dlg.cmdRemoveDevice.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub DeviceProperties()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      h.Current(0)
      Dim title As String = ""
      ' The window title is captured inside the answer because the window is gone once OK is
      ' pressed.
      h.Answer(Sub() dlg.cmdDeviceProperties.PerformClick(), Sub(f)
                                                                title = f.Text
                                                                Harness.Press("OK")(f)
                                                              End Sub)
      Assert.Equal("Properties of Phone", title)
    End Using
  End Sub

  <Fact>
  Public Sub AuthenticateDevice()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      h.Current(0)
      ' Answering No on the authentication prompt for a device not marked authenticated still
      ' leaves YES in column 6 and the button enabled.
      h.Answer(Sub() dlg.cmdAuthenticate.PerformClick(), Harness.Press("No"))
      Assert.Equal("YES", dlg.lvwDevices.Items(0).SubItems(6).Text)
      Assert.True(dlg.cmdAuthenticate.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub RemoveDevice()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      h.Device("Laptop", ActiveBlueDeviceClassDetailed.abdcd_Computer_Laptop, True, True)
      Dim dlg = h.Open()
      h.Current(1)
      dlg.cmdRemoveDevice.PerformClick()
      Assert.Equal("Phone", String.Join(",", dlg.lvwDevices.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text)))
    End Using
  End Sub

  <Fact>
  Public Sub SendFile()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      h.Current(0)
      Dim file As String = Path.Combine(h.Folder, "photo.jpg")
      ' A VB array bound of 20479 gives 20480 bytes, the length expected at the receiving side.
      IO.File.WriteAllBytes(file, New Byte(20479) {})
      Dim shown As New HashSet(Of String)
      ' A set of status texts, each paired with the progress bar width, so the asserts only need
      ' each state to be shown at some point.
      AddHandler dlg.lblSendFileStatus.TextChanged, Sub() shown.Add(dlg.lblSendFileStatus.Text & " " & dlg.shpSendFileStatus2.Width)
      ' Two windows open in turn: the file dialog, answered with the file, and then the result
      ' message box.
      h.Answer(Sub() dlg.cmdSendFile.PerformClick(), h.Choose(file), Harness.Press("OK"))
      Assert.Equal("File send!", h.Messages(0))
      ' The sent file is expected in the device's received folder, byte for byte the same length.
      Assert.Equal(20480, New FileInfo(Path.Combine(h.Folder, "Phone", "received", "photo.jpg")).Length)
      Assert.Contains("connecting... 1", shown)
      ' At 40% the inner bar's width is the outer bar's width times 0.4, rounded by CInt; with an
      ' outer width of 250 that is 100.
      Assert.Contains("sending... 40% " & CInt(dlg.shpSendFileStatus1.Width * 0.4), shown)
      Assert.True(dlg.cmdSendFile.Enabled And Not dlg.lblSendFileStatus.Visible)
      ' Cancelling the file dialog must not show a second message, so Messages still holds one
      ' entry.
      h.Answer(Sub() dlg.cmdSendFile.PerformClick(), Harness.Press("Cancel"))
      Assert.Single(h.Messages)
    End Using
  End Sub

  ''' <summary>
  ''' Yes means the received copy is deleted and No means it is kept, so kept is the inverse of
  ''' answering Yes.
  ''' </summary>
  <Theory>
  <InlineData("Yes", False)>
  <InlineData("No", True)>
  Public Sub ReceiveFile(ByVal answer As String, ByVal kept As Boolean)
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      ' A file placed in the device's send folder is what the device offers when a receive starts.
      Directory.CreateDirectory(Path.Combine(h.Folder, "Phone", "send"))
      File.WriteAllText(Path.Combine(h.Folder, "Phone", "send", "note.txt"), "offered")
      Dim dlg = h.Open()
      h.Current(0)
      Dim shown As New List(Of String)
      AddHandler dlg.lblReceiveFileStatus.TextChanged, Sub() shown.Add(dlg.lblReceiveFileStatus.Text)
      ' The first window is the keep-or-delete question after the transfer, the second the
      ' completion message.
      h.Answer(Sub() dlg.cmdReceiveFile.PerformClick(), Harness.Press(answer), Harness.Press("OK"))
      ' The saved path is taken from the first message as the text after its first tab, up to the
      ' next carriage return.
      Dim received As String = h.Messages(0).Split(vbTab)(1).Split(vbCr)(0)
      Assert.StartsWith("We successfully received a file from Phone.", h.Messages(0))
      Assert.Contains("Original filename:" & vbTab & "note.txt", h.Messages(0))
      Assert.Equal(kept, File.Exists(received))
      Assert.Equal("File Received!", h.Messages(1))
      ' A List rather than a set, so the three status texts must come in exactly this order with
      ' nothing in between.
      Assert.Equal({"initialize...", "waiting...", "receiving... 100%"}, shown)
      ' The offered file is expected to be gone from the send folder once received.
      Assert.False(File.Exists(Path.Combine(h.Folder, "Phone", "send", "note.txt")))
    End Using
  End Sub

  <Fact>
  Public Sub CancelATransfer()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      h.Current(0)
      ' Lists the names of the form's direct child controls whose Enabled equals state, sorted and
      ' joined with commas.
      Dim enabled = Function(state As Boolean) String.Join(",", dlg.Controls.Cast(Of Control)().Where(Function(c) c.Enabled = state).Select(Function(c) c.Name).OrderBy(Function(n) n))
      Dim during As String = ""
      ' The cancel is clicked from the message loop once the receive reaches waiting, while the
      ' click that started it is still running.
      Harness.When(Function() dlg.lblReceiveFileStatus.Text = "waiting...", Sub()
                                                                              during = enabled(True)
                                                                              dlg.cmdCancelReceiveFile.PerformClick()
                                                                            End Sub)
      h.Answer(Sub() dlg.cmdReceiveFile.PerformClick(), Harness.Press("OK"))
      Assert.Equal("Receiving progress cancelled by app!", h.Messages(0))
      ' While waiting, only Cancel, Exit and the status label may be enabled.
      Assert.Equal("cmdCancelReceiveFile,cmdExit,lblReceiveFileStatus", during)
      ' After the cancel, everything is expected enabled again except the two cancel buttons and
      ' Remove, which stays off for this device that was not marked authenticated.
      Assert.Equal("cmdCancelReceiveFile,cmdCancelSendFile,cmdRemoveDevice", enabled(False))
    End Using
  End Sub

  <Fact>
  Public Sub ExitAndClosing()
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      h.Current(0)
      Dim file As String = Path.Combine(h.Folder, "big.bin")
      ' One million bytes, so the send is expected to still be in the sending state when the When
      ' callback runs.
      IO.File.WriteAllBytes(file, New Byte(999999) {})
      Dim visible As Boolean
      ' Closing the form in mid-send must leave it visible; Exit is then pressed, which the test
      ' expects to cancel the send.
      Harness.When(Function() dlg.lblSendFileStatus.Text.StartsWith("sending"), Sub()
                                                                                     dlg.Close()
                                                                                     visible = dlg.Visible
                                                                                     dlg.cmdExit.PerformClick()
                                                                                   End Sub)
      h.Answer(Sub() dlg.cmdSendFile.PerformClick(), h.Choose(file), Harness.Press("OK"))
      Assert.True(visible)
      Assert.Equal("Sending progress cancelled by app!", h.Messages(0))
      ' Once nothing is running, Exit is expected to hide the dialog.
      dlg.cmdExit.PerformClick()
      Assert.False(dlg.Visible)
    End Using
  End Sub

End Class
