/*
 * Collects the static bookkeeping fields and the native entry points that the rest of Module1
 * calls. The fields carry [FixedAddressValueType] so native code can hold pointers to them. They
 * record counts, setup stages and a pair of pointers to no-argument function-pointer slots. Nearly
 * every method is a DllImport binding, either to a C runtime routine (strings, memory, streams,
 * descriptors, math, character tests) or to a Win32 call (windows and messages, processes, pipes,
 * file mappings, semaphores); four are bound only by MethodImplOptions.Unmanaged. None has a
 * managed body, so callers pass raw pointers and must pair each allocation, open or acquire with
 * its matching release.
 */
using System;
using System.Runtime.CompilerServices;
using System.Security;
using System.Runtime.InteropServices;
using System.Resources;
using System.Xml.XPath;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.Xml.Serialization.Advanced;

internal partial class Module1
{
    /// <summary>
    /// [FixedAddressValueType] keeps a static value-type field at one address for its whole
    /// lifetime, so a native pointer taken to it stays valid; every field in this group carries the
    /// attribute.
    /// </summary>
    [FixedAddressValueType]
    internal static int initializedCount;

    /// <summary>
    /// initializedState, initializedVtablesState, initializedNativeState and
    /// initializedPerAppDomainState all share the type e.Progress.State, so each stage can be
    /// recorded and read independently of the others.
    /// </summary>
    [FixedAddressValueType]
    internal static e.Progress.State initializedState;

    [FixedAddressValueType]
    internal static bool isDefaultDomain;

    [FixedAddressValueType]
    internal static e.Progress.State initializedVtablesState;

    [FixedAddressValueType]
    internal static int uninitializedCount;

    [FixedAddressValueType]
    internal static e.Progress.State initializedNativeState;

    [FixedAddressValueType]
    internal static e.Progress.State initializedPerAppDomainState;

    /// <summary>
    /// An unsigned count kept beside the two function-pointer fields below; because it is a uint,
    /// subtracting one from zero wraps to 4294967295 instead of going negative.
    /// </summary>
    [FixedAddressValueType]
    internal static uint __exit_list_size_app_domain;

    [FixedAddressValueType]
    internal static e.z hasPerProcessState;

    /// <summary>
    /// Typed delegate*&lt;void&gt;*, a pointer to slots that each hold an unmanaged function
    /// pointer taking no arguments and returning nothing; a function reached through a slot is
    /// called with exactly that signature, so each slot must hold a matching address.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitbegin_app_domain;

    /// <summary>
    /// Same type as the field above; when both point into one block of slots, end minus begin is
    /// the slot count, so two pointers three slots apart bracket three entries.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitend_app_domain;

    /// <summary>
    /// Declared with MethodImplOptions.Unmanaged and no DllImport, so the body is native code
    /// inside this module rather than an export looked up in a library; PreserveSig returns the
    /// native result unchanged. __security_init_cookie, KDNearestNeighborSearch and cc_recog use
    /// the same pattern.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* _getFiberPtrId();

    /// <summary>
    /// The DllImport bindings share one shape. SetLastError = true makes the runtime save the
    /// thread's last error right after the call, so Marshal.GetLastWin32Error can read it.
    /// ExactSpelling = false lets the runtime also try the name with an A suffix.
    /// SuppressUnmanagedCodeSecurity drops the per-call permission stack walk where code access
    /// security applies. With Cdecl the caller pops the arguments, and with StdCall (used for the
    /// Win32 calls) the callee pops them. A mismatch unbalances the stack on x86.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void _amsg_exit(int p0);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void __security_init_cookie();

    /// <summary>
    /// Blocks the calling thread for at least p0 milliseconds; Sleep(0) only yields the rest of the
    /// time slice, and 0xFFFFFFFF waits with no end.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void Sleep(uint p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void ThrowLoadException(string p0, Exception p1);

    /// <summary>
    /// The two ThrowLoadException overloads differ only in the Exception argument; C# picks between
    /// them by argument count, so passing a null Exception still binds to the two-argument form.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void ThrowLoadException(string p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void HandleLoadFailure();

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void ThrowNestedLoadException(Exception p0, Exception p1);

    /// <summary>
    /// The marshaler turns the EventHandler into a native function pointer that stays callable only
    /// while the delegate is alive, so the delegate passed here must stay reachable for as long as
    /// native code may call it.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void RegisterUninitializer(EventHandler p0);

    /// <summary>
    /// Runs exit-time cleanup such as atexit handlers and stream flushing but, unlike exit, returns
    /// to the caller instead of ending the process.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void _cexit();

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void terminate();

    /// <summary>
    /// _decode_pointer(_encode_pointer(p)) yields p again; an encoded value is not an address and
    /// must not be dereferenced or called. Encoding null does not give a zero pointer, so an empty
    /// slot is tested against _encoded_null() instead.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* _encode_pointer(void* p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* _decode_pointer(void* p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* _encoded_null();

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int __FrameUnwindFilter(_EXCEPTION_POINTERS* p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* @new(uint p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void delete(void* p0);

    /// <summary>
    /// Returns a new heap copy of the null-terminated string, terminator included, or null when
    /// memory runs out; the caller owns the copy and releases it with free.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* strdup(sbyte* p0);

    /// <summary>
    /// free(null) does nothing, so an unset pointer may be passed; freeing the same block twice is
    /// undefined.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void free(void* p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* FindChar(sbyte* p0, int p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* FindSubstring(sbyte* p0, sbyte* p1);

    /// <summary>
    /// Runs atexit handlers and flushes open streams, then ends the process with p0 as its exit
    /// code; abort and terminate skip that cleanup.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void exit(int p0);

    /// <summary>
    /// Length of the leading run of p0 made only of characters from p1: strspn("123abc",
    /// "0123456789") is 3.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe uint strspn(sbyte* p0, sbyte* p1);

    /// <summary>
    /// Returns null on failure and sets the value reached through _errno; each stream it returns is
    /// closed with fclose exactly once, which also flushes buffered writes.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe _iobuf* fopen(sbyte* p0, sbyte* p1);

    /// <summary>
    /// Copies at most p2 bytes and adds no terminator when the source is that long or longer:
    /// copying "hello" with p2 = 4 leaves "hell" with no null byte, so the caller must write one.
    /// Shorter sources are padded with null bytes up to p2.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* strncpy(sbyte* p0, sbyte* p1, uint p2);

    /// <summary>
    /// Returns the address of the calling thread's own errno, so a value set by one thread's
    /// failing call is not seen by another thread.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int* _errno();

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int fclose(_iobuf* p0);

    /// <summary>
    /// Returns whole items written, not bytes: with item size 8 and count 10, a result below 10
    /// means a write error.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe uint fwrite(void* p0, uint p1, uint p2, _iobuf* p3);

    /// <summary>
    /// floor rounds toward negative infinity and ceil toward positive infinity: floor(-2.5) is -3
    /// and ceil(-2.5) is -2.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double floor(double p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int fflush(_iobuf* p0);

    /// <summary>
    /// Counts processor-clock ticks; dividing a difference by CLOCKS_PER_SEC, 1000 in the Microsoft
    /// runtime, gives seconds, so 2500 ticks is 2.5 s. A result of -1 means the time is
    /// unavailable.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int clock();

    /// <summary>
    /// Reads at most p1 - 1 bytes, stops after a newline (which it keeps) and null-terminates: with
    /// p1 = 5 and input "abcdefg" the buffer gets "abcd". Returns null at end of file with nothing
    /// read, or on error.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* fgets(sbyte* p0, int p1, _iobuf* p2);

    /// <summary>
    /// Compares at most p2 bytes, so strncmp("abcd", "abcx", 3) is 0; as with strcmp, only the sign
    /// of the result carries meaning.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int strncmp(sbyte* p0, sbyte* p1, uint p2);

    /// <summary>
    /// abs(int.MinValue) has no positive int to return, so that one input has no defined result.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int abs(int p0);

    /// <summary>
    /// Points at the first character of p0 that appears in p1, or is null if there is none: for
    /// "a,b;c" and ",;" it points at the comma.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* strpbrk(sbyte* p0, sbyte* p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double fabs(double p0);

    /// <summary>
    /// toupper and tolower change only letters: toupper(97) is 65, and toupper(49) stays 49. Like
    /// the is... classifiers, they accept only EOF or 0..255. An sbyte above 127 must be widened
    /// through byte first, or -23 is passed instead of 233.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int toupper(int p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int tolower(int p0);

    /// <summary>
    /// Returns the start of the runtime's stream table; its first three entries are standard input,
    /// output and error, so stdout is this pointer plus one _iobuf.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe _iobuf* __iob_func();

    /// <summary>
    /// Allocates p0 * p1 bytes set to zero, so calloc(10, 4) gives 40 zeroed bytes; null means
    /// failure, and the block is released with free.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* calloc(uint p0, uint p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double ceil(double p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int isalnum(int p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int _purecall();

    /// <summary>
    /// Returns a positive value for a message, 0 once WM_QUIT is retrieved and -1 on error, so a
    /// loop tests for &gt; 0 rather than nonzero. Each message then goes to TranslateMessage and
    /// then DispatchMessageA, in that order, so key presses also produce character messages.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int GetMessageA(tagMSG* p0, HWND__* p1, uint p2, uint p3);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* FindLastChar(sbyte* p0, int p1);

    /// <summary>
    /// The context from GetDC must be returned through ReleaseDC for the same window; a null window
    /// gets the context of the whole screen.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe HDC__* GetDC(HWND__* p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int TranslateMessage(tagMSG* p0);

    /// <summary>
    /// The class named by p1 must already be registered through RegisterClassA; p4..p7 are x, y,
    /// width and height. Returns null on failure, with the reason kept as the saved last error.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe HWND__* CreateWindowExA(uint p0, sbyte* p1, sbyte* p2, uint p3, int p4, int p5, int p6, int p7, HWND__* p8, HMENU__* p9, HINSTANCE__* p10, void* p11);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int ReleaseDC(HWND__* p0, HDC__* p1);

    /// <summary>
    /// The message parameters are declared as 32-bit uint and int, matching WPARAM and LPARAM only
    /// in a 32-bit process; SendMessageA uses the same widths.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int DefWindowProcA(HWND__* p0, uint p1, uint p2, int p3);

    /// <summary>
    /// Returns uninitialized memory, or null on failure; malloc(0) may give either null or a unique
    /// pointer, so both must be handled.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* malloc(uint p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int DispatchMessageA(tagMSG* p0);

    /// <summary>
    /// Returns a class atom, or 0 when registration fails, for example when the class name is
    /// already registered.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe ushort RegisterClassA(tagWNDCLASSA* p0);

    /// <summary>
    /// Returns whole items read: with item size 4, count 10 and 22 bytes left, it returns 5 and the
    /// last 2 bytes form no full item. feof tells end of file apart from an error.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe uint fread(void* p0, uint p1, uint p2, _iobuf* p3);

    /// <summary>
    /// Writes with no length limit, so p0 must hold the whole formatted text plus terminator;
    /// _vsnprintf takes a limit as its second argument. The third argument is a va_list passed as a
    /// raw pointer.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int vsprintf(sbyte* p0, sbyte* p1, sbyte* p2);

    /// <summary>
    /// Copies p2 bytes correctly even when source and destination overlap, such as shifting a
    /// buffer one byte right in place, and returns p0.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* memmove(void* p0, void* p1, uint p2);

    /// <summary>
    /// sin, cos and tan take radians: sin(Math.PI / 2) is 1.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double sin(double p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double cos(double p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double sqrt(double p0);

    /// <summary>
    /// The first argument is y and the second is x, and the quadrant comes from both signs:
    /// atan2(1, -1) is about 2.356, while atan(1 / -1) gives about -0.785.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double atan2(double p0, double p1);

    /// <summary>
    /// The same seed yields the same rand sequence. rand returns 0..RAND_MAX, which is 32767 in the
    /// Microsoft runtime, so rand() % 6 spans 0..5.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void srand(uint p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int rand();

    /// <summary>
    /// Writes p0 in radix p2 (2..36) into p1 and returns p1: ultoa(255, buf, 16) gives "ff". For
    /// radix 2 the buffer needs up to 33 bytes.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* ultoa(uint p0, sbyte* p1, int p2);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* ltoa(int p0, sbyte* p1, int p2);

    /// <summary>
    /// Returns int so that EOF (-1) stays distinct from byte 255; ungetc can push one character
    /// back so that the next fgetc returns it again.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int fgetc(_iobuf* p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int ungetc(int p0, _iobuf* p1);

    /// <summary>
    /// A null module gives the path of the process's executable; the result counts the characters
    /// copied, and a result equal to p2 means the path was cut short.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe uint GetModuleFileNameA(HINSTANCE__* p0, sbyte* p1, uint p2);

    /// <summary>
    /// Turns true only after a read has already tried to pass the end, so loops check each read's
    /// result rather than testing feof first.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int feof(_iobuf* p0);

    /// <summary>
    /// Returns the thread's previous suspend count and lowers it by one; the thread runs only once
    /// the count reaches zero. 0xFFFFFFFF signals failure.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe uint ResumeThread(void* p0);

    /// <summary>
    /// Each handle from CreateProcessA, CreateFileMappingA, CreatePipe, CreateSemaphoreA or
    /// DuplicateHandle needs its own call here; the pseudo-handle from GetCurrentProcess does not.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int CloseHandle(void* p0);

    /// <summary>
    /// Returns null on failure. p3 and p4 are the high and low halves of the size, so p3 = 0 with
    /// p4 = 65536 asks for 64 KiB. Each view from MapViewOfFile is released with UnmapViewOfFile,
    /// and the mapping handle is released with CloseHandle.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* CreateFileMappingA(void* p0, _SECURITY_ATTRIBUTES* p1, uint p2, uint p3, uint p4, sbyte* p5);

    /// <summary>
    /// Calls the target window's procedure and waits until it returns before giving back its
    /// result.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int SendMessageA(HWND__* p0, uint p1, uint p2, int p3);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void GetStartupInfoA(_STARTUPINFOA* p0);

    /// <summary>
    /// p9 receives both a process and a thread handle, and each must be closed with CloseHandle.
    /// The command line p1 may be modified during the call, so it must point at writable memory.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int CreateProcessA(sbyte* p0, sbyte* p1, _SECURITY_ATTRIBUTES* p2, _SECURITY_ATTRIBUTES* p3, int p4, uint p5, void* p6, sbyte* p7, _STARTUPINFOA* p8, _PROCESS_INFORMATION* p9);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int ShowWindow(HWND__* p0, int p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int IsWindow(HWND__* p0);

    /// <summary>
    /// p1 is a timeout in milliseconds, with 0xFFFFFFFF meaning no limit. The result is 0 when the
    /// object is signaled, 0x102 on timeout and 0xFFFFFFFF on failure.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe uint WaitForSingleObject(void* p0, uint p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int SetWindowTextA(HWND__* p0, sbyte* p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int UnmapViewOfFile(void* p0);

    /// <summary>
    /// p2 and p3 are the high and low halves of the offset, which must be a multiple of the
    /// allocation granularity; p4 = 0 maps to the end of the mapping. Returns null on failure.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* MapViewOfFile(void* p0, uint p1, uint p2, uint p3, uint p4);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int MoveWindow(HWND__* p0, int p1, int p2, int p3, int p4, int p5);

    /// <summary>
    /// Writes at most p1 bytes; when the text does not fit it returns -1 and can leave no
    /// terminator. With p1 = 5 and "hello world", the buffer holds "hello" with no null byte.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int _vsnprintf(sbyte* p0, uint p1, sbyte* p2, sbyte* p3);

    /// <summary>
    /// Returns a pointer into the runtime's environment block, or null when the variable is unset;
    /// the result is not freed.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* getenv(sbyte* p0);

    /// <summary>
    /// Succeeds only when called by the thread that owns the mutex.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int ReleaseMutex(void* p0);

    /// <summary>
    /// Adds p1 to the count and stores the previous count in p2 when p2 is not null; it fails
    /// without change if the sum would exceed the maximum given to CreateSemaphoreA.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int ReleaseSemaphore(void* p0, int p1, int* p2);

    /// <summary>
    /// Stores in p1 where parsing stopped: strtol("42abc", &amp;end, 10) is 42 with end at 'a'.
    /// Base 0 reads prefixes, so "0x1A" gives 26. Out-of-range input gives the long limit and sets
    /// errno to ERANGE.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int strtol(sbyte* p0, sbyte** p1, int p2);

    /// <summary>
    /// Blocks until the box is closed and returns the id of the button pressed, or 0 on failure.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int MessageBoxA(HWND__* p0, sbyte* p1, sbyte* p2, uint p3);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int isupper(int p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double exp(double p0);

    /// <summary>
    /// Natural logarithm: log(0) is negative infinity, and a negative argument gives NaN.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double log(double p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double pow(double p0, double p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double atan(double p0);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int KDNearestNeighborSearch(KDTREE* p0, float* p1, int p2, float p3, void* p4, float* p5);

    /// <summary>
    /// Transfers control to the context saved in buffer p0 and does not return; p1 is the value
    /// that the saving point then sees.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void _longjmpex(int* p0, int p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double tan(double p0);

    /// <summary>
    /// Returns the resized block, possibly moved, or null on failure while the old block stays
    /// valid; realloc(null, n) acts like malloc(n).
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* realloc(void* p0, uint p1);

    /// <summary>
    /// Only the sign carries meaning: strcmp("abc", "abd") is below zero because p0 sorts first.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int strcmp(sbyte* p0, sbyte* p1);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int islower(int p0);

    /// <summary>
    /// Converts from big-endian network order to host order; on a little-endian machine, 0x01020304
    /// becomes 0x04030201.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern uint ntohl(uint p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int isalpha(int p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int isprint(int p0);

    /// <summary>
    /// Keeps its position in hidden state: the first call passes the string and later calls pass
    /// null. It writes null bytes into p0, which must therefore be writable. "a,,b" split on ","
    /// yields "a" then "b".
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe sbyte* strtok(sbyte* p0, sbyte* p1);

    /// <summary>
    /// Length of the leading run of p0 made of characters not in p1: strcspn("abc,def", ",") is 3.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe uint strcspn(sbyte* p0, sbyte* p1);

    /// <summary>
    /// These descriptor calls use integer handles, where 0..2 are standard input, output and error.
    /// write may return fewer bytes than asked, and -1 on error.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int write(int p0, void* p1, uint p2);

    /// <summary>
    /// Returns 0 at end of file and -1 on error.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int read(int p0, void* p1, uint p2);

    /// <summary>
    /// p2 picks the origin: 0 is the start, 1 the current position and 2 the end. The result is the
    /// new offset or -1, and as an int it cannot exceed 2147483647.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int lseek(int p0, int p1, int p2);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern int close(int p0);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern uint GetCurrentThreadId();

    /// <summary>
    /// p3 receives the bytes read, and success with 0 bytes means end of file. On a pipe, reading
    /// fails with a broken-pipe error once every write end is closed.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int ReadFile(void* p0, void* p1, uint p2, uint* p3, _OVERLAPPED* p4);

    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void _endthread();

    /// <summary>
    /// Copies handle p1 from process p0 into process p2 and stores the copy in p3; p5 makes it
    /// inheritable. The copy must be closed separately.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int DuplicateHandle(void* p0, void* p1, void* p2, void** p3, uint p4, int p5, uint p6);

    /// <summary>
    /// Stores the read end in p0 and the write end in p1. A reader sees end of data only after
    /// every handle to the write end, including inherited copies, is closed.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int CreatePipe(void** p0, void** p1, _SECURITY_ATTRIBUTES* p2, uint p3);

    /// <summary>
    /// p1 is the initial count and p2 the maximum; the initial count must lie between 0 and that
    /// maximum.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* CreateSemaphoreA(_SECURITY_ATTRIBUTES* p0, int p1, int p2, sbyte* p3);

    /// <summary>
    /// p3 receives the bytes written, which can be fewer than p2, so callers repeat until every
    /// byte is out.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe int WriteFile(void* p0, void* p1, uint p2, uint* p3, _OVERLAPPED* p4);

    /// <summary>
    /// Returns a pseudo-handle for the calling process that needs no CloseHandle, as passed to
    /// DuplicateHandle.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.StdCall, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern unsafe void* GetCurrentProcess();

    /// <summary>
    /// Defined only for -1..1, returning radians in -π/2..π/2; asin(2) gives NaN.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern double asin(double p0);

    /// <summary>
    /// Ends the process at once, without running atexit handlers or flushing streams.
    /// </summary>
    [DllImport("", EntryPoint = "", CallingConvention = CallingConvention.Cdecl, ExactSpelling = false, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity, MethodImpl(MethodImplOptions.Unmanaged)]
    public static extern void abort();

    /// <summary>
    /// Bound like _getFiberPtrId, through MethodImplOptions.Unmanaged without DllImport, so its
    /// body is native code in this module and its array_record* result comes back unchanged.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe array_record* cc_recog(wordstruct* p0, choicestruct* p1, choicestruct* p2, byte p3, byte p4);
}
