/*
 * Names the clipboard format codes passed to data object calls such as GetData and GetFormat;
 * every value fits in the short parameter those calls take.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[Guid("D8898462-742F-11CF-8AEA-00AA00C00905")]
	public enum ClipBoardConstants
	{
		mciCFText = 1,
		mciCFBitmap = 2,
		mciCFMetafile = 3,
		mciCFDIB = 8,
		mciCFPalette = 9,
		mciCFEMetafile = 14,
		mciCFFiles = 15,
		mciCFRTF = -16639
	}
}
