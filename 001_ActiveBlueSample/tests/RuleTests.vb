Imports System.Reflection

''' <summary>The rules and branches of Dialog.vb that the jobs rest on.</summary>
Public Class RuleTests

  ''' <summary>
  ''' Calls a private instance method of Dialog by name with one argument through reflection; a
  ''' wrong name makes GetMethod return Nothing and the call throw.
  ''' </summary>
  Private Shared Function Run(ByVal dlg As Dialog, ByVal name As String, ByVal argument As Object) As Object
    Return GetType(Dialog).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dlg, {argument})
  End Function

  <Fact>
  Public Sub ClassTextsNameTheClass()
    Using h As New Harness(withRadio:=False)
      Dim dlg = h.Open()
      ' For every member of the enum, the text must equal the part of the member name after an
      ' underscore.
      For Each c As ActiveBlueDeviceClass In [Enum].GetValues(GetType(ActiveBlueDeviceClass))
        Assert.EndsWith("_" & Run(dlg, "DeviceClass2String", c), c.ToString())
      Next
      Dim lan As New List(Of String)
      For Each d As ActiveBlueDeviceClassDetailed In [Enum].GetValues(GetType(ActiveBlueDeviceClassDetailed))
        ' Lan members are collected instead, since their texts are utilization ranges and not
        ' taken from the member names.
        If d.ToString().StartsWith("abdcd_Lan_") Then
          lan.Add(Run(dlg, "DeviceClassDetailed2String", d))
        Else
          Assert.EndsWith("_" & Run(dlg, "DeviceClassDetailed2String", d), d.ToString())
        End If
      Next
      ' Enum.GetValues returns members in value order, so this order is the order the Lan members
      ' have in the enum.
      Assert.Equal({"FullyAvailable", "Utilized 1-17%", "Utilized 17-33%", "Utilized 33-50%", "Utilized 50-67%", "Utilized 67-83%", "Utilized 83-99%", "Utilized 100%"}, lan)
      ' The test expects empty text for raw values that it casts straight into the enums.
      Assert.Equal("", Run(dlg, "DeviceClass2String", CType(9, ActiveBlueDeviceClass)))
      Assert.Equal("", Run(dlg, "DeviceClassDetailed2String", CType(1, ActiveBlueDeviceClassDetailed)))
    End Using
  End Sub

  ''' <summary>A device added or removed, or no known flag, rebuilds the list; other flags update the rows.</summary>
  <Theory>
  <InlineData(ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED Or ActiveBlueDevicesChangedResult.abdcr_DEVICES_NAME_CHANGED, True)>
  <InlineData(ActiveBlueDevicesChangedResult.abdcr_DEVICES_NAME_CHANGED, False)>
  <InlineData(2, True)>
  Public Sub DevicesChangedRebuildsOrUpdatesRows(ByVal changed As ActiveBlueDevicesChangedResult, ByVal rebuilt As Boolean)
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True)
      Dim dlg = h.Open()
      ' Both edits are made by hand: the name shows whether any refresh ran, and column 5 shows
      ' whether the row was rebuilt instead of updated.
      dlg.lvwDevices.Items(0).Text = "old name"
      dlg.lvwDevices.Items(0).SubItems(5).Text = "not a column the rows update"
      ' The event handler is invoked directly with the flags so that no device files need to
      ' change.
      Run(dlg, "ctrlActiveBlue_DevicesChanged", changed)
      Assert.Equal("Phone", dlg.lvwDevices.Items(0).Text)
      ' Column 5 is YES for Phone after a rebuild; an in-place row update keeps the hand-set text.
      Assert.Equal(rebuilt, dlg.lvwDevices.Items(0).SubItems(5).Text = "YES")
    End Using
  End Sub

  ''' <summary>Every answer ends with the button enabled, and the list shows the state reached.</summary>
  <Theory>
  <InlineData("Yes", "12345", False, "YES")>
  <InlineData("Yes", "999", False, "NO")>
  <InlineData("Yes", Nothing, False, "NO")>
  <InlineData("No", Nothing, True, "YES")>
  <InlineData("Cancel", Nothing, False, "NO")>
  Public Sub AuthenticateEndsWithTheButtonEnabled(ByVal answer As String, ByVal pin As String, ByVal authenticated As Boolean, ByVal shown As String)
    Using h As New Harness()
      h.Device("Phone", ActiveBlueDeviceClassDetailed.abdcd_Phone_SmartPhone, True, authenticated)
      Dim dlg = h.Open()
      h.Current(0)
      If answer = "Yes" Then
        ' After Yes a PIN prompt follows; Device writes PIN=12345, so 12345 matches, 999 does not,
        ' and Nothing cancels the prompt.
        h.Answer(Sub() dlg.cmdAuthenticate.PerformClick(), Harness.Press("Yes"), If(pin Is Nothing, Harness.Press("Cancel"), Harness.Type(pin)))
      Else
        h.Answer(Sub() dlg.cmdAuthenticate.PerformClick(), Harness.Press(answer))
      End If
      Assert.Equal(shown, dlg.lvwDevices.Items(0).SubItems(6).Text)
      ' Whatever the answer, including Cancel or a wrong PIN, the button must end up enabled.
      Assert.True(dlg.cmdAuthenticate.Enabled)
    End Using
  End Sub

End Class
