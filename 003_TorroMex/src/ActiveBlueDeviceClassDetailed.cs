/*
 * Lists detailed device classes as numbers whose hundreds digit picks a major group (1 Computer up
 * to 8 Toy) and whose remainder picks an entry within that group. For 100 to 804, shifting 1 left
 * by the value divided by 100 gives the matching ActiveBlueDeviceFilter bit. For example,
 * SmartPhone is 202, 202 / 100 = 2, and 1 << 2 = 4, which is abdf_Phone.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("43EA7571-377D-4478-B37F-65B39D92E46E")]
	public enum ActiveBlueDeviceClassDetailed
	{
		/// <summary>
		/// Zero, and so the enum's default value. It does not fit the shift rule: 1 &lt;&lt; 0 is
		/// 1, which is abdf_Miscellaneous, not abdf_Uncategorized (512).
		/// </summary>
		abdcd_Uncategorized = 0,
		abdcd_Computer_Desktop = 100,
		abdcd_Computer_Server = 101,
		abdcd_Computer_Laptop = 102,
		abdcd_Computer_Handheld_PC_PDA = 103,
		abdcd_Computer_Palm_PC_PDA = 104,
		abdcd_Computer_Wearable = 105,
		abdcd_Phone_Cellular = 200,
		abdcd_Phone_Cordless = 201,
		abdcd_Phone_SmartPhone = 202,
		abdcd_Phone_WiredModemOrVoiceGateway = 203,
		abdcd_Phone_ISDN = 204,
		/// <summary>
		/// The eight LAN entries run from 300 to 307, in the order of the numbers in their names.
		/// </summary>
		abdcd_Lan_Utilized_000 = 300,
		abdcd_Lan_Utilized_017 = 301,
		abdcd_Lan_Utilized_033 = 302,
		abdcd_Lan_Utilized_050 = 303,
		abdcd_Lan_Utilized_067 = 304,
		abdcd_Lan_Utilized_083 = 305,
		abdcd_Lan_Utilized_099 = 306,
		abdcd_Lan_Utilized_100 = 307,
		abdcd_AV_WearableHeadset = 400,
		abdcd_AV_HandsFree = 401,
		abdcd_AV_Microphone = 402,
		abdcd_AV_Loudspeaker = 403,
		abdcd_AV_Headphones = 404,
		abdcd_AV_PortableAudio = 405,
		abdcd_AV_CarAudio = 406,
		abdcd_AV_SetTopBox = 407,
		abdcd_AV_HiFiAudio = 408,
		abdcd_AV_VCR = 409,
		abdcd_AV_VideoCamera = 410,
		abdcd_AV_Camcorder = 411,
		abdcd_AV_VideoMonitor = 412,
		abdcd_AV_VideoDisplayAndLoudspeaker = 413,
		abdcd_AV_VideoConferencing = 414,
		abdcd_AV_Gaming = 415,
		abdcd_Peripheral_Keyboard = 500,
		abdcd_Peripheral_Mouse = 501,
		abdcd_Peripheral_KeyboardAndMouse = 502,
		abdcd_Peripheral_Joystick = 503,
		abdcd_Peripheral_Gamepad = 504,
		abdcd_Peripheral_RemoteControl = 505,
		abdcd_Peripheral_SensingDevice = 506,
		abdcd_Peripheral_DigitizerTablet = 507,
		abdcd_Peripheral_CardReader = 508,
		abdcd_Imaging_Display = 600,
		abdcd_Imaging_Camera = 601,
		abdcd_Imaging_Scanner = 602,
		abdcd_Imaging_Printer = 603,
		abdcd_Imaging_MultiDevice = 604,
		abdcd_Imaging_ScannerPrinter = 605,
		abdcd_Wearable_Watch = 700,
		abdcd_Wearable_Pager = 701,
		abdcd_Wearable_Jacket = 702,
		abdcd_Wearable_Helmet = 703,
		abdcd_Wearable_Glasses = 704,
		abdcd_Toy_Robot = 800,
		abdcd_Toy_Vehicle = 801,
		abdcd_Toy_Doll = 802,
		abdcd_Toy_Controller = 803,
		abdcd_Toy_Game = 804,
	}
}
