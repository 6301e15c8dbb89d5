/*
 * Copies a .NET string into a zero-terminated ANSI buffer from malloc for native calls;
 * constructor exceptions are swallowed, leaving the pointer null if they occur before allocation.
 */
using System;
using System.Runtime.InteropServices;

internal class MyString
{
	private unsafe sbyte* pAStr;

	public unsafe MyString(string str)
	{
		this.pAStr = null;
		try
		{
			IntPtr ansiPtr = Marshal.StringToHGlobalAnsi(str);
			sbyte* ptr = (sbyte*)ansiPtr.ToPointer();
			int length = (int)Module.strlen(ptr);
			this.pAStr = (sbyte*)Module.@new((uint)(length + 1));
			Module.strcpy(this.pAStr, ptr);
			Marshal.FreeHGlobal(ansiPtr);
		}
		catch (Exception)
		{
		}
	}

	public unsafe sbyte* GetAnsiCharArray()
	{
		return this.pAStr;
	}
}
