/*
 * Calls GC.Collect only if UseGarbageCollector has bit 1 set, and GC.WaitForPendingFinalizers only
 * if bit 2 is set; 3 enables both, 0 neither.
 */
using System;

public static class GCwrap
{
	static int useGarbageCollector;

	public static int UseGarbageCollector
	{
		set
		{
			useGarbageCollector = value;
		}

		get
		{
			return useGarbageCollector;
		}
	}

	public static void Collect()
	{
		if ((useGarbageCollector & 1) == 1)
		{
			GC.Collect();
		}
	}

	public static void WaitForPendingFinalizers()
	{
		if ((useGarbageCollector & 2) == 2)
		{
			GC.WaitForPendingFinalizers();
		}
	}
}
