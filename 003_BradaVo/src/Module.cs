/*
 * Declares the native entry points the image code calls: C runtime allocation and string helpers
 * from libc, with malloc and free exposed as new and delete, and the decoder functions of
 * sidswrapper. Each sidswrapper function takes the decoder pointer as its last argument. The empty
 * or fixed-size structs give those pointers a type without describing the native layout.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal class Module
{
	/// <summary>
	/// Copies up to and including the terminating zero, so the destination must already hold
	/// strlen(source) + 1 bytes.
	/// </summary>
	[DllImport("libc"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern sbyte* strcpy(sbyte* p0, sbyte* p1);

	/// <summary>
	/// Memory from this must go back through delete, which maps to free.
	/// </summary>
	[DllImport("libc", EntryPoint = "malloc"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* @new(uint p0);

	/// <summary>
	/// Counts bytes before the first zero, so the buffer must be zero-terminated.
	/// </summary>
	[DllImport("libc"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint strlen(sbyte* p0);

	/// <summary>
	/// Pass only pointers from new here, such as the SetPassword buffer or the MyString copy.
	/// </summary>
	[DllImport("libc", EntryPoint = "free"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void @delete(void* p0);

	/// <summary>
	/// Takes a zero-terminated byte string, such as one from MyString, and the decoder; the result
	/// comes back as a one-byte bool.
	/// </summary>
	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _LoadFile(sbyte* p0, ISidsWrapper* p1);

	/// <summary>
	/// SidImage frees the buffer as soon as this returns, so the pointer is valid only for the
	/// duration of the call.
	/// </summary>
	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _SetPassword(sbyte* p0, ISidsWrapper* p1);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int _GetWidth(ISidsWrapper* p0);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int _GetHeight(ISidsWrapper* p0);

	/// <summary>
	/// SidImage.GetMaxLevel returns this value unchanged, or 0 when it has no decoder.
	/// </summary>
	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int _GetMaxLevel(ISidsWrapper* p0);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _IsFileLoaded(ISidsWrapper* p0);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _HasWorldInfo(ISidsWrapper* p0);

	/// <summary>
	/// The resolution, XU/YU and rotate getters share one shape: the value goes to the double that
	/// the first argument points at, and a bool comes back separately.
	/// </summary>
	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _GetXResolution(double* p0, ISidsWrapper* p1);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _GetYResolution(double* p0, ISidsWrapper* p1);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _GetXU(double* p0, ISidsWrapper* p1);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _GetYU(double* p0, ISidsWrapper* p1);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _GetXRotate(double* p0, ISidsWrapper* p1);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _GetYRotate(double* p0, ISidsWrapper* p1);

	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _IsLocked(ISidsWrapper* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern double _GetScale(int p0, ISidsWrapper* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int _GetLevel(double p0, ISidsWrapper* p1);

	/// <summary>
	/// Returns a pointer to the HBITMAP__ struct rather than an OS bitmap handle, so a caller reads
	/// Width, Height and Bits directly.
	/// </summary>
	[DllImport("sidswrapper"), SuppressUnmanagedCodeSecurity]
	public unsafe static extern HBITMAP__* _GetBitmap(int p0, int p1, int p2, int p3, int p4, ISidsWrapper* p5);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool _TestLoad(ISidsWrapper* p0);

	/// <summary>
	/// LoadLibraryA takes a zero-terminated ANSI name and returns a module handle typed as the
	/// empty HINSTANCE__; FreeLibrary releases it and returns zero on failure.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern HINSTANCE__* LoadLibraryA(sbyte* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int FreeLibrary(HINSTANCE__* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void __CxxUnregisterExceptionObject(void* p0, int p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int __CxxRegisterExceptionObject(void* p0, void* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public static extern int __CxxQueryExceptionSize();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int __CxxDetectRethrow(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);
}

/// <summary>
/// The native wrapper's decoder object; only its size is used here, to allocate it.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 72)]
internal struct ISidsWrapper
{
}

/// <summary>
/// A region read by the wrapper: Width x Height pixels of 32-bit BGRA at Bits, freed with delete.
/// </summary>
internal unsafe struct HBITMAP__
{
	public int Width;
	public int Height;
	/// <summary>
	/// Holds Width * Height * 4 bytes, so 100x50 gives 20000.
	/// </summary>
	public byte* Bits;
}

/// <summary>
/// Opaque handle type, used here only through pointers such as SidImage.m_Handle or the result of
/// LoadLibraryA.
/// </summary>
internal struct HINSTANCE__
{
}
