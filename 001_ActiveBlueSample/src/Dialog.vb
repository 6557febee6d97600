Imports System, System.Drawing, System.Windows.Forms
Imports TorroMex
Imports TorroMex.ActiveBlueDeviceClassDetailed

Friend Class Dialog
  Inherits System.Windows.Forms.Form

  Private WithEvents ctrlActiveBlue As TorroMex.clsActiveBlue = CreateObject("TorroMex.clsActiveBlue")


  ''' <summary>
  ''' Class values without a Case return an empty string.
  ''' </summary>
  Private Function DeviceClass2String(ByVal DeviceClass As ActiveBlueDeviceClass) As String
  '/** converts a bluetooth device class to a string
  Dim tmp As String

    tmp = ""
    Select Case DeviceClass
    Case ActiveBlueDeviceClass.abdc_Miscellaneous
      tmp = "Miscellaneous"
    Case ActiveBlueDeviceClass.abdc_Computer
      tmp = "Computer"
    Case ActiveBlueDeviceClass.abdc_Phone
      tmp = "Phone"
    Case ActiveBlueDeviceClass.abdc_LAN
      tmp = "LAN"
    Case ActiveBlueDeviceClass.abdc_AudioVideo
      tmp = "AudioVideo"
    Case ActiveBlueDeviceClass.abdc_Peripheral
      tmp = "Peripheral"
    Case ActiveBlueDeviceClass.abdc_Imaging
      tmp = "Imaging"
    Case ActiveBlueDeviceClass.abdc_Wearable
      tmp = "Wearable"
    Case ActiveBlueDeviceClass.abdc_Toy
      tmp = "Toy"
    Case ActiveBlueDeviceClass.abdc_Uncategorized
      tmp = "Uncategorized"
    End Select

    Return tmp

  End Function

  ''' <summary>
  ''' Values without a Case return an empty string.
  ''' </summary>
  Private Function DeviceClassDetailed2String(ByVal DeviceClassDetailed As ActiveBlueDeviceClassDetailed) As String
  '/** converts a detailed bluetooth device class to a string
  Dim tmp As String

      tmp = ""
      Select Case DeviceClassDetailed
        Case abdcd_Uncategorized
          tmp = "Uncategorized"
        Case abdcd_Computer_Desktop
          tmp = "Desktop"
        Case abdcd_Computer_Server
          tmp = "Server"
        Case abdcd_Computer_Laptop
          tmp = "Laptop"
        Case abdcd_Computer_Handheld_PC_PDA
          tmp = "Handheld_PC_PDA"
        Case abdcd_Computer_Palm_PC_PDA
          tmp = "Palm_PC_PDA"
        Case abdcd_Computer_Wearable
          tmp = "Wearable"

        Case abdcd_Phone_Cellular
          tmp = "Cellular"
        Case abdcd_Phone_Cordless
          tmp = "Cordless"
        Case abdcd_Phone_SmartPhone
          tmp = "SmartPhone"
        Case abdcd_Phone_WiredModemOrVoiceGateway
          tmp = "WiredModemOrVoiceGateway"
        Case abdcd_Phone_ISDN
          tmp = "ISDN"

        Case abdcd_Lan_Utilized_000
          tmp = "FullyAvailable"
        Case abdcd_Lan_Utilized_017
          tmp = "Utilized 1-17%"
        Case abdcd_Lan_Utilized_033
          tmp = "Utilized 17-33%"
        Case abdcd_Lan_Utilized_050
          tmp = "Utilized 33-50%"
        Case abdcd_Lan_Utilized_067
          tmp = "Utilized 50-67%"
        Case abdcd_Lan_Utilized_083
          tmp = "Utilized 67-83%"
        Case abdcd_Lan_Utilized_099
          tmp = "Utilized 83-99%"
        Case abdcd_Lan_Utilized_100
          tmp = "Utilized 100%"

        Case abdcd_AV_WearableHeadset
          tmp = "WearableHeadset"
        Case abdcd_AV_HandsFree
          tmp = "HandsFree"
        Case abdcd_AV_Microphone
          tmp = "Microphone"
        Case abdcd_AV_Loudspeaker
          tmp = "Loudspeaker"
        Case abdcd_AV_Headphones
          tmp = "Headphones"
        Case abdcd_AV_PortableAudio
          tmp = "PortableAudio"
        Case abdcd_AV_CarAudio
          tmp = "CarAudio"
        Case abdcd_AV_SetTopBox
          tmp = "SetTopBox"
        Case abdcd_AV_HiFiAudio
          tmp = "HiFiAudio"
        Case abdcd_AV_VCR
          tmp = "VCR"
        Case abdcd_AV_VideoCamera
          tmp = "VideoCamera"
        Case abdcd_AV_Camcorder
          tmp = "Camcorder"
        Case abdcd_AV_VideoMonitor
          tmp = "VideoMonitor"
        Case abdcd_AV_VideoDisplayAndLoudspeaker
          tmp = "VideoDisplayAndLoudspeaker"
        Case abdcd_AV_VideoConferencing
          tmp = "VideoConferencing"
        Case abdcd_AV_Gaming
          tmp = "Gaming"

        Case abdcd_Peripheral_Keyboard
          tmp = "Keyboard"
        Case abdcd_Peripheral_Mouse
          tmp = "Mouse"
        Case abdcd_Peripheral_KeyboardAndMouse
          tmp = "KeyboardAndMouse"
        Case abdcd_Peripheral_Joystick
          tmp = "Joystick"
        Case abdcd_Peripheral_Gamepad
          tmp = "Gamepad"
        Case abdcd_Peripheral_RemoteControl
          tmp = "RemoteControl"
        Case abdcd_Peripheral_SensingDevice
          tmp = "SensingDevice"
        Case abdcd_Peripheral_DigitizerTablet
          tmp = "DigitizerTablet"
        Case abdcd_Peripheral_CardReader
          tmp = "CardReader"

        Case abdcd_Imaging_Display
          tmp = "Display"
        Case abdcd_Imaging_Camera
          tmp = "Camera"
        Case abdcd_Imaging_Scanner
          tmp = "Scanner"
        Case abdcd_Imaging_Printer
          tmp = "Printer"
        Case abdcd_Imaging_MultiDevice
          tmp = "MultiDevice"
        Case abdcd_Imaging_ScannerPrinter
          tmp = "ScannerPrinter"

        Case abdcd_Wearable_Watch
          tmp = "Watch"
        Case abdcd_Wearable_Pager
          tmp = "Pager"
        Case abdcd_Wearable_Jacket
          tmp = "Jacket"
        Case abdcd_Wearable_Helmet
          tmp = "Helmet"
        Case abdcd_Wearable_Glasses
          tmp = "Glasses"

        Case abdcd_Toy_Robot
          tmp = "Robot"
        Case abdcd_Toy_Vehicle
          tmp = "Vehicle"
        Case abdcd_Toy_Doll
          tmp = "Doll"
        Case abdcd_Toy_Controller
          tmp = "Controller"
        Case abdcd_Toy_Game
          tmp = "Game"

      End Select

      Return tmp

  End Function


  Private Sub FillDeviceList()
  Dim device As ListViewItem
  Dim index As Integer

    ' Columns are added on the first call only; later calls just clear and refill the rows.
    If lvwDevices.Columns.Count = 0 Then
      lvwDevices.Columns.Add("Device", 109)
      lvwDevices.Columns.Add("Class", 81)
      lvwDevices.Columns.Add("Class detailed", 85)
      lvwDevices.Columns.Add("Last Seen", 115)
      lvwDevices.Columns.Add("Last Used", 115)
      lvwDevices.Columns.Add("Remembered", 40)
      lvwDevices.Columns.Add("Authenticated", 40)
      lvwDevices.Columns.Add("Connected", 40)
    End If

    lvwDevices.Items.Clear()
    For index = 0 To (ctrlActiveBlue.Devices - 1)
      device = lvwDevices.Items.Add(ctrlActiveBlue.Device(index).Name)
      ' The tag holds the device index followed by "x", so index 3 gives "3x". Val reads the
      ' leading digits back (Val("12x") = 12), and cmdSelectDevice_Click compares the whole
      ' string, so both readers depend on this exact format.
      device.Tag = index & "x"

      ' Items.Add leaves one subitem holding the name, so each check adds exactly one entry and
      ' SubItems(n) lines up with column n as added above.
      If device.SubItems.Count() < 2 Then device.SubItems.Add("")
      device.SubItems(1).Text = DeviceClass2String(ctrlActiveBlue.Device(index).Class)

      If device.SubItems.Count < 3 Then device.SubItems.Add("")
      device.SubItems(2).Text = DeviceClassDetailed2String(ctrlActiveBlue.Device(index).ClassDetailed)

      If device.SubItems.Count < 4 Then device.SubItems.Add("")
      ' "Short Date" and "Long Time" are named formats that follow the current culture.
      device.SubItems(3).Text = Strings.Format(ctrlActiveBlue.Device(index).LastSeen, "Short Date") & ", " & _
                                Strings.Format(ctrlActiveBlue.Device(index).LastSeen, "Long Time")

      If device.SubItems.Count < 5 Then device.SubItems.Add("")
      device.SubItems(4).Text = Strings.Format(ctrlActiveBlue.Device(index).LastUsed, "Short Date") & ", " & _
                                Strings.Format(ctrlActiveBlue.Device(index).LastUsed, "Long Time")

      If device.SubItems.Count < 6 Then device.SubItems.Add("")
      device.SubItems(5).Text = IIf(ctrlActiveBlue.Device(index).Remembered, "YES", "NO")

      If device.SubItems.Count < 7 Then device.SubItems.Add("")
      device.SubItems(6).Text = IIf(ctrlActiveBlue.Device(index).Authenticated, "YES", "NO")

      If device.SubItems.Count < 8 Then device.SubItems.Add("")
      device.SubItems(7).Text = IIf(ctrlActiveBlue.Device(index).Connected, "YES", "NO")

      If index = ctrlActiveBlue.CurrentDevice Then
        device.Selected = True
        lvwDevices.FocusedItem = device
      End If

    Next index

    ' -1 means no current device. Every action on a single device is disabled, and Select Device
    ' needs at least one device in the list.
    If ctrlActiveBlue.CurrentDevice = -1 Then
      txtDevice.Text = "- none -"

      cmdDeviceProperties.Enabled = False
      cmdAuthenticate.Enabled = False
      cmdSelectDevice.Enabled = (ctrlActiveBlue.Devices > 0)
      cmdRemoveDevice.Enabled = False
      cmdSendFile.Enabled = False
      cmdReceiveFile.Enabled = False
    Else
      txtDevice.Text = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Name

      cmdDeviceProperties.Enabled = True
      cmdAuthenticate.Enabled = True
      cmdSelectDevice.Enabled = (ctrlActiveBlue.Devices > 0)
      ' Remove Device is offered only for an authenticated device. cmdSelectDevice_Click,
      ' lvwDevices_SelectedIndexChanged and the transfer handlers apply the same rule.
      cmdRemoveDevice.Enabled = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Authenticated
      cmdSendFile.Enabled = True
      cmdReceiveFile.Enabled = True
    End If

  End Sub


  ''' <summary>
  ''' Setting Checked in InitializeComponent already raises this handler, so AutoRefreshDevices is
  ''' set to True during construction. ctrlActiveBlue is created by its field initializer before
  ''' InitializeComponent runs.
  ''' </summary>
  Private Sub chkAutoRefresh_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAutoRefresh.CheckStateChanged
    ctrlActiveBlue.AutoRefreshDevices = chkAutoRefresh.CheckState = System.Windows.Forms.CheckState.Checked
  End Sub


  Private Sub chkSupportUnknownDevices_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSupportUnknownDevices.CheckStateChanged
    ctrlActiveBlue.SupportUnknownDevices = chkSupportUnknownDevices.CheckState = System.Windows.Forms.CheckState.Checked
  End Sub


  Private Sub cmdAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbout.Click
  '/** shows an about box that solely lists about-information by HPH_ActiveBlue
   ctrlActiveBlue.ShowAbout()
  End Sub


  Private Sub cmdAddDevice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddDevice.Click
  '/** lists all available bluetooth-devices that are not remembered yet and let the user choose one to add it to the device-list
  Dim blnShowSelectClass As Boolean
  Dim Filter As ActiveBlueDeviceFilter

    ' Same filter value as in cmdSelectDevice_Click, so both dialogs offer the same devices.
    Filter = ActiveBlueDeviceFilter.abdf_All 'can be any combination of ActiveBlueDeviceClass or ActiveBlueDeviceClassDetailed; Values are added!
    blnShowSelectClass = True

    ' The list is rebuilt only when ShowAddNewDevice returns True.
    If ctrlActiveBlue.ShowAddNewDevice(Me.Handle.ToInt32, Filter, blnShowSelectClass, "", False) Then 'update listview
      FillDeviceList()
    End If

  End Sub


  Private Sub cmdAuthenticate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAuthenticate.Click
  '/** lets the user authenticate with the selected bluetooth-device
   Dim blnOldState As Boolean
   Dim MsgText As String
   Dim MsgResult As MsgBoxResult
   Dim AuthenticateDeviceResult As ActiveBlueAuthenticateDeviceResult
   Dim blnChanged As Boolean

    ' This reads Device(CurrentDevice), so a current device is required; FillDeviceList disables
    ' this button while CurrentDevice is -1.
    blnOldState = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Authenticated
    ' Every path out of this Sub, including the two Exit Sub branches, must enable the button
    ' again.
    cmdAuthenticate.Enabled = False

    MsgText = "There are two ways to authenticate a device:\n\n"
    MsgText = MsgText & "1.\tUsing the MS-Windows Authentification-Dialog\n\n"
    MsgText = MsgText & "2.\tUsing the built in function 'AuthenticateDevice(...)'\n"
    MsgText = MsgText & "  \t(Note: In this sample we use '12345' as password)\n\n"
    MsgText = MsgText & "Use MS-Windows Authentification-Dialog?"

    ' VB string literals have no escape sequences, so "\n" and "\t" are plain text here and become
    ' CR LF and tab only through these Replace calls.
    MsgText = Replace(MsgText, "\n", Chr(13) & Chr(10))
    MsgText = Replace(MsgText, "\t", Chr(9))

    MsgResult = MsgBox(MsgText, MsgBoxStyle.YesNoCancel)

    Select Case MsgResult
      Case MsgBoxResult.Yes 'use ms-windows
        blnChanged = ctrlActiveBlue.ShowAuthenticateDevice(ctrlActiveBlue.CurrentDevice, Me.Handle.ToInt32)
      Case MsgBoxResult.No 'authenticate yourself
        AuthenticateDeviceResult = ctrlActiveBlue.AuthenticateDevice(ctrlActiveBlue.CurrentDevice, "12345")
        ' Result values without a Case leave blnChanged False, which rebuilds the list only if the
        ' device was authenticated before.
        Select Case AuthenticateDeviceResult
          Case ActiveBlueAuthenticateDeviceResult.abadr_SUCCESS
            blnChanged = blnOldState
          Case ActiveBlueAuthenticateDeviceResult.abadr_CANCELLED
            'nothing changed, but shows, that we need user interaction to authenticate!
            cmdAuthenticate.Enabled = True
            Exit Sub
          Case ActiveBlueAuthenticateDeviceResult.abadr_ERROR, ActiveBlueAuthenticateDeviceResult.abadr_TIMEOUT
            blnChanged = False 'device state unknown
          Case ActiveBlueAuthenticateDeviceResult.abadr_SUCCESS_CHANGED
            blnChanged = True 'its authenticated
        End Select
      Case MsgBoxResult.Cancel 'cancel
        cmdAuthenticate.Enabled = True
        Exit Sub
    End Select

    ' The list is rebuilt only when the authenticated state flips. With old False and blnChanged
    ' True (abadr_SUCCESS_CHANGED) it rebuilds. With old True and blnChanged False (failed or not
    ' available) it rebuilds. abadr_SUCCESS sets blnChanged to blnOldState, so it never rebuilds.
    If blnChanged Then
      If Not blnOldState Then
        FillDeviceList()
      End If
    Else
      If blnOldState Then
        FillDeviceList()
      End If
    End If

    cmdAuthenticate.Enabled = True

  End Sub


  Private Sub cmdDeviceProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeviceProperties.Click
  '/** lets theuser see the selected device's properties as the MS-Windows properties dialog does
   ctrlActiveBlue.ShowDeviceProperties(ctrlActiveBlue.CurrentDevice, Me.Handle.ToInt32)
  End Sub


  Private Sub cmdRefreshDevice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefreshDevice.Click
  '/** refreshes the device-list manually
  Dim RefreshDeviceResult As ActiveBlueRefreshDeviceResult

    cmdRefreshDevice.Enabled = False

    ' The button stays disabled while RefreshDevices runs. The list is rebuilt for every result
    ' except abrdr_BUSY and abrdr_NO_CHANGE.
    RefreshDeviceResult = ctrlActiveBlue.RefreshDevices()

    Select Case RefreshDeviceResult
      Case ActiveBlueRefreshDeviceResult.abrdr_BUSY, ActiveBlueRefreshDeviceResult.abrdr_NO_CHANGE
        'do nothing (no changes)
      Case Else
        FillDeviceList()
    End Select

    cmdRefreshDevice.Enabled = True

  End Sub


  Private Sub cmdRemoveDevice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveDevice.Click
  '/** removes a device from the device-list, so that it will not be automatically added again
  Dim blnChanged As Boolean

    ' With no current device blnChanged stays False and nothing is removed.
    If ctrlActiveBlue.CurrentDevice > -1 Then
      blnChanged = ctrlActiveBlue.RemoveDevice(ctrlActiveBlue.CurrentDevice)
    End If

    If blnChanged Then
      'FYI the ctrlActiveBlue_DevicesChanged event handles this, so nothing to do here
    End If

  End Sub


  Private Sub cmdSelectDevice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectDevice.Click
  '/** lets the user chooses a device from the device-list
  Dim Filter As ActiveBlueDeviceFilter
  Dim blnShowSelectClass As Boolean
  Dim answer, index As Integer

    Filter = ActiveBlueDeviceFilter.abdf_All 'can be any combination of ActiveBlueDeviceClass or ActiveBlueDeviceClassDetailed; Values are added!
    blnShowSelectClass = True

    ' The returned value is the chosen device index, or -1 when nothing was chosen.
    answer = ctrlActiveBlue.ShowSelectDevice(Me.Handle.ToInt32(), Filter, blnShowSelectClass, "", False)

    If answer > -1 Then 'user has selected a device
      For index = 0 To lvwDevices.Items.Count - 1
        ' The compared string must be built the same way as the tag in FillDeviceList; a bare
        ' index such as "3" never equals "3x".
        If lvwDevices.Items(index).Tag = answer & "x" Then
          lvwDevices.FocusedItem = lvwDevices.Items(index)
          lvwDevices.Items(index).Selected = True
          cmdRemoveDevice.Enabled = ctrlActiveBlue.Device(answer).Authenticated
          Exit For
        End If
      Next index

      txtDevice.Text = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Name
      cmdRemoveDevice.Enabled = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Authenticated
    End If

  End Sub


  Private Sub cmdCancelReceiveFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelReceiveFile.Click
  '/** lets the user cancel the current file-transfer if the current status is "waiting..." (not "RECEIVING!!!" as it has already started)
  '    NOTE: As we block the whole app, there should be a progress dialog with a cancel-button as this function canceles the sending
  '          progress if the app hangs!!!
    ctrlActiveBlue.CancelSendReceive()
  End Sub


  Private Sub cmdCancelSendFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelSendFile.Click
  '/** lets the user cancel the current file-transfer if the current status is "connecting..." (not "SENDING!!!" as it has already started)
  '    NOTE: As we block the whole app, there should be a progress dialog with a cancel-button as this function canceles the sending
  '          progress if the app hangs!!!
    ctrlActiveBlue.CancelSendReceive()
  End Sub


  ''' <summary>
  ''' While a transfer is running this button only cancels it; a click once the state is idle closes
  ''' the form.
  ''' </summary>
  Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
  '/** lets the user close the application
    If ctrlActiveBlue.SendReceiveState <> ActiveBlueSendReceiveState.absrs_NONE Then
    '/** if we are running a sendfile or receivefile process, cancel it!
      ctrlActiveBlue.CancelSendReceive()
    Else
      Me.Close()
    End If
  End Sub


  Private Sub cmdReceiveFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReceiveFile.Click
  '/** waits for a file from the selected bluetooth-device
  Dim ctl As System.Windows.Forms.Control
  Dim DeviceIndex As Integer
  Dim ReceiveFileResult As ActiveBlueReceiveFileResult

    ' The names in this Select must match the Name strings set by the designer; a renamed control
    ' silently falls into Case Else. Errors inside the loop are skipped by Resume Next.
    On Error Resume Next
    For Each ctl In Me.Controls
      Select Case ctl.Name
        ' cmdExit stays enabled because during a transfer it cancels instead of closing.
        Case "lblReceiveFileStatus", "cmdCancelReceiveFile", "cmdExit"
          ctl.Enabled = True
        Case Else
          ctl.Enabled = False
      End Select
    Next
    On Error GoTo 0
    lblReceiveFileStatus.Text = "initialize..."
    lblReceiveFileStatus.Visible = True
    ' The bar is shpReceiveFileStatus2 drawn over shpReceiveFileStatus1 at the same position.
    ' Width 1 is the empty state, and the full width of shpReceiveFileStatus1 is 100 %.
    shpReceiveFileStatus2.Width = 1
    shpReceiveFileStatus2.Visible = True
    ' The disabled controls and the reset bar are painted before ReceiveFile is entered; from then
    ' on the Recieving handler repaints its own controls with Refresh.
    Me.Refresh()

    '/** pass -1 to wait for receiving a file from the selected device
    DeviceIndex = -1

    '/** if you pass "DeviceIndex" (must be >-1) as parameter, you can check if the device you expected is sending the file to you!!!
    ReceiveFileResult = ctrlActiveBlue.ReceiveFile(DeviceIndex) 'until (app/device) cancels receiving process
    ' Results without a Case show no message; the controls below are restored for every result.
    Select Case ReceiveFileResult
      Case ActiveBlueReceiveFileResult.abrfr_SUCCESS
        MsgBox("File Received!", MsgBoxStyle.Information)
      Case ActiveBlueReceiveFileResult.abrfr_CANCEL
        MsgBox("Receiving progress cancelled by app!", MsgBoxStyle.Exclamation)
      Case ActiveBlueReceiveFileResult.abrfr_CANCELERROR
        MsgBox("Receiving progress cancelled by device!", MsgBoxStyle.Exclamation)
      Case ActiveBlueReceiveFileResult.abrfr_BUSY
        MsgBox("We are already waiting for a filetransfer or transferring a file! Please wait!", MsgBoxStyle.Exclamation)
      Case ActiveBlueReceiveFileResult.abrfr_ERRSYSTEM
        MsgBox("Bluetooth not supported!", MsgBoxStyle.Critical)
      Case ActiveBlueReceiveFileResult.abrfr_ERRNOTCONNECTABLE
        MsgBox("Incoming connections not allowed on this system!", MsgBoxStyle.Critical)
      Case ActiveBlueReceiveFileResult.abrfr_ERRDEVICE
        MsgBox("Deviceindex not valid!", MsgBoxStyle.Critical)
      Case ActiveBlueReceiveFileResult.abrfr_INTERNALERROR
        MsgBox("Error in ActiveBlue-Control!", MsgBoxStyle.Critical)
    End Select

    lblReceiveFileStatus.Visible = False
    shpReceiveFileStatus2.Visible = False
    ' Every control is enabled again except the two cancel buttons, which are usable only during a
    ' transfer. If Device(CurrentDevice) raises an error, Resume Next skips the assignment and
    ' cmdRemoveDevice stays disabled.
    On Error Resume Next
    For Each ctl In Me.Controls
      Select Case ctl.Name
        Case "cmdRemoveDevice"
          ctl.Enabled = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Authenticated
        Case "cmdCancelSendFile", "cmdCancelReceiveFile"
          ctl.Enabled = False
        Case Else
          ctl.Enabled = True
      End Select
    Next
    On Error GoTo 0

  End Sub


  Private Sub cmdSendFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSendFile.Click
  '/** sends a file to the device selected in the device-list
  Dim ctl As System.Windows.Forms.Control
  Dim Filename As String = ""
    With CommonDialog1Open
      .DefaultExt = ""
      .Title = "Send file"
      .Filter = "All Files (*.*)|*.*|*.bmp;*.jpg;*.mp3;*.wma|*.bmp;*.jpg;*.mp3;*.wma"
      ' FilterIndex is 1-based. Index 1 is always replaced by 2, so the dialog opens on the media
      ' filter even after "All Files" was used.
      If .FilterIndex = 1 Then
        .FilterIndex = 2
      End If
      ' Only the first open starts in the application folder; after that InitialDirectory keeps
      ' its value.
      If .InitialDirectory = "" Then
        .InitialDirectory = My.Application.Info.DirectoryPath
      End If
      If .ShowDialog() = DialogResult.Cancel Then .FileName = ""
      Filename = .FileName
    End With

    ' An empty name ends here, before any control is disabled.
    If Filename = "" Then
      '/* we don't want to send a file as we got no filename */
      Exit Sub
    End If

    ' Same disable rule as in cmdReceiveFile_Click, keeping the send-side status and cancel
    ' controls.
    On Error Resume Next
    For Each ctl In Me.Controls
      Select Case ctl.Name
        Case "lblSendFileStatus", "cmdCancelSendFile", "cmdExit"
          ctl.Enabled = True
        Case Else
          ctl.Enabled = False
      End Select
    Next
    On Error GoTo 0
    lblSendFileStatus.Text = "initialize..."
    lblSendFileStatus.Visible = True
    shpSendFileStatus2.Width = 1
    shpSendFileStatus2.Visible = True
    Me.Refresh()

    Select Case ctrlActiveBlue.SendFile(ctrlActiveBlue.CurrentDevice, Filename) 'DO NOT WAIT UNTIL FILE SENT!!!
      Case ActiveBlueSendFileResult.absfr_SUCCESS
        MsgBox("File send!", MsgBoxStyle.Information)
      Case ActiveBlueSendFileResult.absfr_CANCEL
        MsgBox("Sending progress cancelled by app!", MsgBoxStyle.Exclamation)
      Case ActiveBlueSendFileResult.absfr_CANCELERROR
        MsgBox("Sending progress cancelled by device!", MsgBoxStyle.Exclamation)
      Case ActiveBlueSendFileResult.absfr_TIMEOUT
        MsgBox("Time out! Sending progress cancelled!", MsgBoxStyle.Exclamation)
      Case ActiveBlueSendFileResult.absfr_BUSY
        MsgBox("We are already waiting for a filetransfer or transferring a file! Please wait!", MsgBoxStyle.Exclamation)
      Case ActiveBlueSendFileResult.absfr_DEVICEBUSY
        MsgBox("Device busy! Please try later!", MsgBoxStyle.Critical)
      Case ActiveBlueSendFileResult.absfr_ERRSYSTEM
        MsgBox("Bluetooth not supported!", MsgBoxStyle.Critical)
      Case ActiveBlueSendFileResult.absfr_ERRDEVICE
        MsgBox("Deviceindex not valid!", MsgBoxStyle.Critical)
      Case ActiveBlueSendFileResult.absfr_ERRFILE
        MsgBox("Filename not valid!", MsgBoxStyle.Critical)
      Case ActiveBlueSendFileResult.absfr_INTERNALERROR
        MsgBox("Error in ActiveBlue-Control!", MsgBoxStyle.Critical)
    End Select

    lblSendFileStatus.Visible = False
    shpSendFileStatus2.Visible = False
    ' Same restore rule as after receiving a file.
    On Error Resume Next
    For Each ctl In Me.Controls
      Select Case ctl.Name
        Case "cmdRemoveDevice"
          ctl.Enabled = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Authenticated
        Case "cmdCancelSendFile", "cmdCancelReceiveFile"
          ctl.Enabled = False
        Case Else
          ctl.Enabled = True
      End Select
    Next
    On Error GoTo 0
  End Sub

  Private Sub Dialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
  Dim ctl As System.Windows.Forms.Control

    ' Result values other than the four listed leave the list unfilled and the controls as the
    ' designer set them.
    Select Case ctrlActiveBlue.BluetoothAvailable 'check if bluetooth-stack installed
      Case ActiveBlueAvailable.aba_NONE
        '/** bluetooth not available on current system
        Label1.Text = "Bluetooth not available on this system"
        ' Without Bluetooth only About and Exit remain usable.
        On Error Resume Next
        For Each ctl In Me.Controls
          Select Case ctl.Name
            Case "cmdAbout", "cmdExit"
              ctl.Enabled = True
            Case Else
              ctl.Enabled = False
          End Select
        Next
        On Error GoTo 0

      Case ActiveBlueAvailable.aba_WC_STACK, ActiveBlueAvailable.aba_MS_STACK
        FillDeviceList()
    End Select

  End Sub

  Private Sub Dialog_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
    ' Closing by title bar or Alt+F4 is refused while SendReceiveState is not idle; cmdExit has to
    ' cancel the transfer first.
    If ctrlActiveBlue.SendReceiveState <> ActiveBlueSendReceiveState.absrs_NONE Then
      Beep()
      eventArgs.Cancel = True '/** disable the closing of the form by the user (alt-f4, x in titlebar, ...) until receive process finished whithmanual intervention
    End If
  End Sub

  Private Sub lvwDevices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwDevices.SelectedIndexChanged

    ' FocusedItem can be Nothing, for example after the list was cleared; the current device is
    ' then left unchanged.
    If Not lvwDevices.FocusedItem Is Nothing Then
      ' Val turns the "Nx" tag written by FillDeviceList back into the device index N.
      ctrlActiveBlue.CurrentDevice = Val(lvwDevices.FocusedItem.Tag)
      txtDevice.Text = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Name
      cmdRemoveDevice.Enabled = ctrlActiveBlue.Device(ctrlActiveBlue.CurrentDevice).Authenticated
    End If

  End Sub

  Private Sub ctrlActiveBlue_DevicesChanged(ByVal eChanged As TorroMex.ActiveBlueDevicesChangedResult) Handles ctrlActiveBlue.DevicesChanged
    Dim tIndex, index As Integer

    ' abdcr_DEVICES_CHANGED changes the number of devices and so the indexes held in the tags; only
    ' a full rebuild keeps rows and indexes in step.
    If (eChanged And ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED) = ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED Then
    'FYI a device was add or deleted to list
      FillDeviceList()
    ElseIf (eChanged And ActiveBlueDevicesChangedResult.abdcr_ALL) <> ActiveBlueDevicesChangedResult.abdcr_NO_CHANGE Then
    'FYI at least on device property changed

      For index = 0 To (lvwDevices.Items.Count - 1)
        tIndex = Val(lvwDevices.Items(index).Tag)
        lvwDevices.Items(index).Text = ctrlActiveBlue.Device(tIndex).Name
        lvwDevices.Items(index).SubItems(3).Text = Strings.Format(ctrlActiveBlue.Device(tIndex).LastSeen, "Short Date") & ", " & _
                                                   Strings.Format(ctrlActiveBlue.Device(tIndex).LastSeen, "Long Time")
        lvwDevices.Items(index).SubItems(4).Text = Strings.Format(ctrlActiveBlue.Device(tIndex).LastUsed, "Short Date") & ", " & _
                                                   Strings.Format(ctrlActiveBlue.Device(tIndex).LastUsed, "Long Time")
        lvwDevices.Items(index).SubItems(7).Text = IIf(ctrlActiveBlue.Device(tIndex).Connected, "YES", "NO")
      Next index
    Else 'strange
      ' No known flag is set, so the whole list is rebuilt.
      FillDeviceList()
    End If

  End Sub

  Private Sub ctrlActiveBlue_Received(ByVal DeviceID As String, ByVal DeviceName As String, ByVal DeviceAuthenticated As Boolean, ByVal DeviceRemembered As Boolean, _
                                      ByVal File As String, ByVal OriginalFilename As String, ByRef DeleteFile As Boolean) Handles ctrlActiveBlue.Received
  Dim MsgText As String
  
      MsgText = "We successfully received a file from \%.\n\n"
      MsgText = MsgText & "Received file:    \t\%\n"
      MsgText = MsgText & "Original filename:\t\%\n\n"
      MsgText = MsgText & "Delete file after processing this event?"

      ' Each Replace with Count 1 fills the first remaining "\%", so the three calls fill the
      ' placeholders in text order. A "\%" inside DeviceName or File would be filled by the next
      ' call instead. A "\n" or "\t" inside any value also becomes a line break or tab through the
      ' lines below.
      MsgText = Replace(MsgText, "\%", DeviceName, , 1)
      MsgText = Replace(MsgText, "\%", File, 1, 1)
      MsgText = Replace(MsgText, "\%", OriginalFilename, 1, 1)
      MsgText = Replace(MsgText, "\n", Chr(13) & Chr(10))
      MsgText = Replace(MsgText, "\t", Chr(9))

      ' DeleteFile is ByRef; True asks the control to delete File once this handler returns, and
      ' False leaves it at the path in File.
      If MsgBox(MsgText, MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
      'Yes, we processed the file!
        DeleteFile = True  'now we DELETE the received file
      Else
      'No, we did not process the file, so we let it there as long Windows does not remove it from WINDOWS\TEMP FOLDER
      'We should ask the user for the location to store this file!!!
      'If you do it later, you should copy the file 'File' to your local application folder with your extra-name or ext!!!!
      '!!!!!!!!!!!!!IMPORTANT
      '******************************
      '!!!!!!!!!THE ORIGINAL FILENAME HOLDS IMPORTANT INFORMATIONS ABOUT THE SENT FILE!!!
      '******************************
      End If

  End Sub


  Private Sub ctrlActiveBlue_Recieving(ByVal State As TorroMex.ActiveBlueReceiveFileState, ByVal DeviceID As String, ByVal DeviceName As String, ByVal DeviceAuthenticated As Boolean, ByVal DeviceRemembered As Boolean, ByVal PercentComplete As Integer, ByRef Cancel As Boolean) Handles ctrlActiveBlue.Recieving
  Dim StatusText As String = ""

    Select Case PercentComplete
      ' Width follows PercentComplete: 0 gives 1 pixel and 100 the full 229 pixels. 40 gives 229 *
      ' 40 / 100 = 91.6, rounded to 92 on assignment. Values outside 0 to 100 leave the width as
      ' it is.
      Case 0
        shpReceiveFileStatus2.Width = 1
      Case 1 To 99
        shpReceiveFileStatus2.Width = shpReceiveFileStatus1.Width * PercentComplete / 100
      Case 100
        shpReceiveFileStatus2.Width = shpReceiveFileStatus1.Width
    End Select
    shpReceiveFileStatus2.Refresh()

    ' A state without a Case leaves StatusText empty and clears the label.
    Select Case State
      Case ActiveBlueReceiveFileState.abrfs_PREPARE
        StatusText = "initialize..."
      Case ActiveBlueReceiveFileState.abrfs_WAITING
        StatusText = "waiting..."
      Case ActiveBlueReceiveFileState.abrfs_RECIEVING
        ' Only "\%" is replaced and the following "%" stays, so 40 shows "receiving... 40%".
        StatusText = Replace("receiving... \%%", "\%", PercentComplete.ToString)
    End Select
    ' Repeated events with unchanged text cause no repaint.
    If lblReceiveFileStatus.Text <> StatusText Then
      lblReceiveFileStatus.Text = StatusText
      lblReceiveFileStatus.Refresh()
    End If

  End Sub

  Private Sub ctrlActiveBlue_Sending(ByVal State As TorroMex.ActiveBlueSendFileState, ByVal DeviceID As String, ByVal DeviceName As String, ByVal PercentComplete As Integer, ByRef Cancel As Boolean) Handles ctrlActiveBlue.Sending
  Dim StatusText As String = ""

    Select Case PercentComplete
      ' Same mapping as the receive bar, measured against shpSendFileStatus1.
      Case 0
        shpSendFileStatus2.Width = 1
      Case 1 To 99
        shpSendFileStatus2.Width = shpSendFileStatus1.Width * PercentComplete / 100
      Case 100
        shpSendFileStatus2.Width = shpSendFileStatus1.Width
    End Select
    shpSendFileStatus2.Refresh()

    Select Case State
      Case ActiveBlueSendFileState.absfs_PREPARE
        StatusText = "initialize..."
      Case ActiveBlueSendFileState.absfs_CONNECT
        StatusText = "connecting..."
      Case ActiveBlueSendFileState.absfs_SEND
        StatusText = Replace("sending... \%%", "\%", PercentComplete.ToString)
    End Select
    If lblSendFileStatus.Text <> StatusText Then
      lblSendFileStatus.Text = StatusText
      lblSendFileStatus.Refresh()
    End If

  End Sub
End Class
