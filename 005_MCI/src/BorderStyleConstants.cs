/*
 * Lists two border styles, which take the values 0 and 1 in declaration order.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[Guid("C1A8AF36-1257-101B-8FB0-0020AF039CA3")]
	public enum BorderStyleConstants
	{
		mciNone,
		mciFixedSingle
	}
}
