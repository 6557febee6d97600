/*
 * License levels numbered 0 to 3, so the default value is ab_NONE.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("F4109C3F-8131-4979-BF8C-38F0C3382C0A")]
	public enum ActiveBlueLicense
	{
		ab_NONE = 0,
		ab_TRIAL = 1,
		ab_STANDARD = 2,
		ab_PROFESSIONAL = 3,
	}
}
