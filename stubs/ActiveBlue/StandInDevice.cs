// Stand-in for the Bluetooth devices around the ActiveBlue component. A device in range is a
// subfolder of the devices folder holding device.txt (Name, Address, ClassDetailed and PIN lines,
// "Key=Value"); its subfolder "received" gets the files sent to it, and a file in its subfolder
// "send" is a file it offers. The component's device list lives in remembered.txt beside them.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using TorroMex;

namespace ActiveBlueStandIn
{
	public class StandInDevice : ActiveBlueDevice
	{
		public string Address;
		public string Folder;
		public string Pin;

		public string Name { get; set; }
		public ActiveBlueDeviceClassDetailed ClassDetailed { get; set; }
		public DateTime LastSeen { get; set; }
		public DateTime LastUsed { get; set; }
		public bool Remembered { get; set; }
		public bool Authenticated { get; set; }
		public bool Connected { get; set; }

		/// <summary>
		/// The hundreds of the detailed class; Uncategorized is a class of its own.
		/// </summary>
		public ActiveBlueDeviceClass Class
		{
			get { return ClassDetailed == ActiveBlueDeviceClassDetailed.abdcd_Uncategorized ? ActiveBlueDeviceClass.abdc_Uncategorized : (ActiveBlueDeviceClass)((int)ClassDetailed / 100); }
		}

		/// <summary>
		/// The ActiveBlueDeviceFilter bit of the device's class.
		/// </summary>
		public int FilterBit
		{
			get { return Class == ActiveBlueDeviceClass.abdc_Uncategorized ? (int)ActiveBlueDeviceFilter.abdf_Uncategorized : 1 << (int)Class; }
		}

		public static List<StandInDevice> ReadInRange(string devicesFolder)
		{
			var found = new List<StandInDevice>();
			foreach (string folder in Directory.GetDirectories(devicesFolder))
			{
				string file = Path.Combine(folder, "device.txt");
				if (!File.Exists(file))
					continue;
				var device = new StandInDevice { Folder = folder };
				foreach (string line in File.ReadAllLines(file))
				{
					string[] pair = line.Split(new[] { '=' }, 2);
					string value = pair.Length == 2 ? pair[1].Trim() : "";
					switch (pair[0].Trim())
					{
						case "Name": device.Name = value; break;
						case "Address": device.Address = value; break;
						case "ClassDetailed": device.ClassDetailed = (ActiveBlueDeviceClassDetailed)Enum.Parse(typeof(ActiveBlueDeviceClassDetailed), value); break;
						case "PIN": device.Pin = value; break;
					}
				}
				found.Add(device);
			}
			return found;
		}

		/// <summary>
		/// remembered.txt: a line per device, tab-separated: address, name, detailed class,
		/// authenticated, last seen, last used.
		/// </summary>
		public static List<StandInDevice> ReadRemembered(string file)
		{
			var remembered = new List<StandInDevice>();
			if (!File.Exists(file))
				return remembered;
			foreach (string line in File.ReadAllLines(file))
			{
				string[] field = line.Split('\t');
				if (field.Length < 6)
					continue;
				remembered.Add(new StandInDevice
				{
					Address = field[0],
					Name = field[1],
					ClassDetailed = (ActiveBlueDeviceClassDetailed)Enum.Parse(typeof(ActiveBlueDeviceClassDetailed), field[2]),
					Authenticated = bool.Parse(field[3]),
					LastSeen = DateTime.Parse(field[4], CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind),
					LastUsed = DateTime.Parse(field[5], CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind),
					Remembered = true,
				});
			}
			return remembered;
		}

		public static void WriteRemembered(string file, List<StandInDevice> devices)
		{
			var lines = new List<string>();
			foreach (StandInDevice d in devices)
				lines.Add(string.Join("\t", d.Address, d.Name, d.ClassDetailed, d.Authenticated, d.LastSeen.ToString("o"), d.LastUsed.ToString("o")));
			File.WriteAllLines(file, lines);
		}
	}
}
