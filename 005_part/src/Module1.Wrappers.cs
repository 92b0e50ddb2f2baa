/*
 * Drives the load and unload of a mixed native and managed module, and wraps native data
 * structures and one shared page-recognition instance. Initialize counts the module in ahs inside
 * a constrained region and then runs jzv; a GCHandle kept in the LanguageSupport block holds the
 * message reported if a step fails. DomainUnload and Cleanup undo that count, and only the caller
 * that brings it to zero calls jzy. The wrapper methods read and write native fields at fixed byte
 * offsets. The page methods keep one instance in recognize: the BeginPage variants rebuild it
 * through TessDllInit when the requested language differs from current_lang, and the release paths
 * end the page, free the shared adaptedTemplates and delete the instance.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;

internal partial class Module1
{
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsInDllMain()
    {
        // An all-ones __native_dllmain_reason means no DllMain reason is recorded; any other
        // value, including 1 and 0, counts as being inside DllMain.
        return Convert.ToUInt64(__native_dllmain_reason) != 0xFFFFFFFFuL;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsInProcessAttach()
    {
        // 1 is the standard Windows DllMain reason code for process attach.
        return __native_dllmain_reason == 1u;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsInProcessDetach()
    {
        // 0 is the standard Windows DllMain reason code for process detach.
        return __native_dllmain_reason == 0u;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsInVcclrit()
    {
        // Uses the same all-ones test as IsInDllMain, applied to __native_vcclrit_reason.
        return Convert.ToUInt64(__native_vcclrit_reason) != 0xFFFFFFFFuL;
    }

    /// <summary>
    /// Managed code is allowed outside DllMain, whenever a vcclrit reason is set, or inside DllMain
    /// for any reason other than attach (1) and detach (0). For example, reason 2 with no vcclrit
    /// reason gives true, while reason 1 with no vcclrit reason gives false.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsSafeForManagedCode()
    {
        if (Convert.ToUInt64(__native_dllmain_reason) == 0xFFFFFFFFuL)
            return true;
        if (Convert.ToUInt64(__native_vcclrit_reason) != 0xFFFFFFFFuL)
            return true;
        return __native_dllmain_reason != 1u && __native_dllmain_reason != 0u;
    }

    /// <summary>
    /// Ignores the cookie and returns 0.
    /// </summary>
    internal unsafe static int DoNothing(void* cookie)
    {
        GC.KeepAlive(int.MaxValue);
        return 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool NeedsInitialization()
    {
        // The && operators bind tighter than ||, so the startup-state check belongs only to the
        // second branch. The result is true when jzd() holds and ahp is false, or when jze()
        // holds, ahr is false and native startup is still uninitialized.
        return jzd() && !ahp || jze() && !ahr && __native_startup_state == __enative_startup_state.uninitialized;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool NeedsUninitialization()
    {
        // Reports ahq alone; no other state is consulted.
        return ahq;
    }

    internal static void ResetUnloadRegistration()
    {
        // Clearing ahh makes DomainUnload skip all its work, because DomainUnload first requires
        // ahh to be non-zero.
        ahh = 0;
    }

    internal static void ResetUnloadedFlag()
    {
        // Resets the once-only guard that DomainUnload sets through Interlocked.Exchange, so the
        // next unload can run its callbacks again.
        agx = 0;
    }

    internal static void ResetStartupFlag()
    {
        ahc = false;
    }

    /// <summary>
    /// Each Reset*Progress method puts one of the four progress fields back to Uninitialized and
    /// touches no other state.
    /// </summary>
    internal static void ResetNativeProgress()
    {
        initializedNativeState = e.Progress.State.Uninitialized;
    }

    internal static void ResetProcessProgress()
    {
        initializedState = e.Progress.State.Uninitialized;
    }

    internal static void ResetAppDomainProgress()
    {
        initializedPerAppDomainState = e.Progress.State.Uninitialized;
    }

    internal static void ResetVtablesProgress()
    {
        initializedVtablesState = e.Progress.State.Uninitialized;
    }

    internal unsafe static void InitializeDefaultAppDomain(e.LanguageSupport* support)
    {
        // The message is placed in the support block's GCHandle before jzh runs, so a reader of
        // GetHandleTarget after a failure gets the text for this step.
        SetHandleTarget((l*)support, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
        jzh();
    }

    [DebuggerStepThrough]
    internal unsafe static void RegisterUnloadEvents(e.LanguageSupport* support)
    {
        // Stores this step's failure text the same way, then registers DomainUnload as the handler
        // for unload events.
        SetHandleTarget((l*)support, "The C++ module failed to load during registration for the unload events.\n");
        RegisterUninitializer(new EventHandler(DomainUnload));
    }

    internal static void RunAppExitCallback()
    {
        _app_exit_callback();
    }

    /// <summary>
    /// Runs _exit_callback and then clears ahp. When aia is set, it also calls _cexit, puts native
    /// startup back to uninitialized and clears aia, so a second call skips that block. ahr is
    /// cleared in every case, and the method returns 0.
    /// </summary>
    internal unsafe static int NativeExitCallback(void* cookie)
    {
        _exit_callback();
        ahp = false;
        if (aia)
        {
            _cexit();
            __native_startup_state = __enative_startup_state.uninitialized;
            aia = false;
        }
        ahr = false;
        return 0;
    }

    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Runtime.ConstrainedExecution.PrePrepareMethod]
    internal static void DomainUnload(object source, EventArgs arguments)
    {
        // Both tests must pass. ahh must be non-zero, and Exchange returns the old value of agx,
        // so only the first call after ResetUnloadedFlag sees 0 and goes on; later calls see 1 and
        // do nothing.
        if (ahh != 0 && System.Threading.Interlocked.Exchange(ref agx, 1) == 0)
        {
            // Pairs with the increment in Initialize. With two domains counted, the first unload
            // leaves ahs at 1, and only the second brings it to 0 and runs jzy.
            bool lastDomain = System.Threading.Interlocked.Decrement(ref ahs) == 0;
            _app_exit_callback();
            if (lastDomain)
                jzy();
        }
    }

    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static void Cleanup(e.LanguageSupport* support, Exception innerException)
    {
        try
        {
            // Mirrors the count taken in Initialize. Only the caller that brings it to zero calls
            // jzy. Any exception is passed to ThrowNestedLoadException together with the original error.
            var lastDomain = System.Threading.Interlocked.Decrement(ref ahs) == 0L;
            RunAppExitCallback();
            if (lastDomain)
                jzy();
        }
        catch (RuntimeWrappedException)
        {
            // RuntimeWrappedException wraps a thrown value that is not an Exception, so no nested
            // exception is passed on for it.
            ThrowNestedLoadException(innerException, null);
        }
        catch (Exception exception)
        {
            ThrowNestedLoadException(innerException, exception);
        }
    }

    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static void Initialize(e.LanguageSupport* support)
    {
        // counted records whether the increment has happened, so the catch blocks undo it through
        // Cleanup only in that case.
        bool counted = false;
        RuntimeHelpers.PrepareConstrainedRegions();
        try
        {
            // The generic failure text is stored first, so the catch blocks find a message in the
            // handle even when the later steps fail.
            SetHandleTarget((l*)support, "The C++ module failed to load.\n");
            RuntimeHelpers.PrepareConstrainedRegions();
            // The empty try with the work placed in finally, prepared by
            // PrepareConstrainedRegions, keeps the increment and the setting of counted from being
            // split by an asynchronous exception such as a thread abort. Without it, ahs could be
            // raised while counted stays false.
            try
            {
            }
            finally
            {
                System.Threading.Interlocked.Increment(ref ahs);
                counted = true;
            }
            jzv(support);
        }
        catch (RuntimeWrappedException)
        {
            if (counted)
                Cleanup(support, null);
            // Reports whatever message the handle holds when the failure reaches this point.
            ThrowLoadException(GetHandleTarget((l*)support), null);
        }
        catch (Exception exception)
        {
            if (counted)
                Cleanup(support, exception);
            ThrowLoadException(GetHandleTarget((l*)support), exception);
        }
    }

    internal unsafe static e.LanguageSupport* LanguageSupportConstruct(e.LanguageSupport* support)
    {
        // The GCHandle lives in the first word of the support block, and LanguageSupportDestruct
        // must run to free it.
        HandleAlloc((l*)support);
        return support;
    }

    internal unsafe static void LanguageSupportDestruct(e.LanguageSupport* support)
    {
        HandleFree((l*)support);
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static l* HandleAlloc(l* handle)
    {
        // Allocates a GCHandle with a null target and stores its value as a 32-bit int in the
        // block's first word. SetHandleTarget and GetHandleTarget read that word back, so
        // HandleAlloc must run before either of them.
        System.IntPtr intPtr = (System.IntPtr)GCHandle.Alloc(null);
        *(int*)handle = (int)intPtr.ToPointer();
        return handle;
    }

    [DebuggerStepThrough]
    internal unsafe static void HandleFree(l* handle)
    {
        // Rebuilds the GCHandle from the stored word and frees it; the word is then zeroed.
        nint value = new System.IntPtr(*(int*)handle);
        GCHandle gcHandle = (GCHandle)value;
        gcHandle.Free();
        *(int*)handle = 0;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static l* SetHandleTarget(l* handle, string t)
    {
        nint value = new System.IntPtr(*(int*)handle);
        GCHandle gcHandle = (GCHandle)value;
        // Replaces the target; the string stays reachable through the handle until it is replaced
        // or the handle is freed.
        gcHandle.Target = t;
        return handle;
    }

    internal unsafe static string GetHandleTarget(l* handle)
    {
        nint value = new System.IntPtr(*(int*)handle);
        GCHandle gcHandle = (GCHandle)value;
        // The cast expects a string or null, which is what SetHandleTarget stores.
        return (string)gcHandle.Target;
    }

    internal unsafe static void RegisterAppDomainExit()
    {
        // Adds kao to the per-appdomain exit list through _atexit_m_appdomain.
        _atexit_m_appdomain((delegate*<void>)(&kao));
    }

    [System.Diagnostics.DebuggerStepThrough]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool EnsureInitialized()
    {
        // kak is asked again after kaj, so the result shows whether initialization really took
        // effect.
        if (!kak())
            kaj();
        return kak();
    }

    [DebuggerStepThrough]
    internal unsafe static int _initatexit_m()
    {
        bool expected = true;
        int initialized = 0;
        if (EnsureInitialized() == expected)
        {
            // 128 bytes give 32 slots of 4 bytes, matching __exit_list_size. Begin and end start
            // equal, which marks an empty list, and the begin pointer is stored in the form
            // returned by _encode_pointer.
            System.IntPtr intPtr = Marshal.AllocHGlobal(128);
            __onexitbegin_m = (delegate*<void>*)_encode_pointer(intPtr.ToPointer());
            __onexitend_m = __onexitbegin_m;
            __exit_list_size = 32u;
            initialized = 1;
        }
        // Returns 1 only when EnsureInitialized succeeded and the list was allocated; otherwise it
        // returns 0.
        return initialized;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static int _initatexit_app_domain()
    {
        bool expected = true;
        // Unlike _initatexit_m, this method returns 1 even when EnsureInitialized fails and no
        // list is allocated.
        if (EnsureInitialized() == expected)
        {
            IntPtr intPtr = Marshal.AllocHGlobal(128);
            __onexitbegin_app_domain = (delegate*<void>*)_encode_pointer(intPtr.ToPointer());
            __onexitend_app_domain = __onexitbegin_app_domain;
            __exit_list_size_app_domain = 32u;
        }
        return 1;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static void InitBoxedValue(e.z* boxed, object value)
    {
        *(int*)boxed = 0;
        // The handle word is zeroed before kaw runs.
        kaw(boxed, value);
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static System.ValueType GetBoxedValue(e.z* boxed)
    {
        // The first word holds a GCHandle value; zero means nothing was stored, and null is
        // returned.
        uint handle = (uint)(*(int*)boxed);
        if (handle != 0)
        {
            nint value = new System.IntPtr(handle);
            return (System.ValueType)GCHandle.FromIntPtr(value).Target;
        }
        return null;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal static System.ModuleHandle GetThisModuleHandle()
    {
        // The module that contains e.ThisModule is the one whose metadata tokens
        // ResolveFunctionPointer resolves.
        return typeof(e.ThisModule).Module.ModuleHandle;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal unsafe static delegate*<void*> ResolveFunctionPointer(delegate*<void*> methodToken)
    {
        // The pointer argument is never called. Its value is treated as a metadata method token,
        // resolved in this module, and the method's native entry point is returned as a function
        // pointer.
        IntPtr functionPointer = GetThisModuleHandle().ResolveMethodHandle((int)methodToken).GetFunctionPointer();
        return (delegate*<void*>)functionPointer.ToPointer();
    }

    internal unsafe static ERRCODE* ErrcodeConstruct(ERRCODE* code, sbyte* @string)
    {
        *(int*)code = (int)@string;
        return code;
    }

    /// <summary>
    /// The source is never read; both 32-bit words of the new link are set to zero.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static CLIST_LINK* ClistLinkCopy(CLIST_LINK* link, CLIST_LINK* source)
    {
        *(int*)link = 0;
        *(int*)((nint)link + 4) = 0;
        return link;
    }

    internal unsafe static CLIST* ClistConstruct(CLIST* list)
    {
        *(int*)list = 0;
        return list;
    }

    internal unsafe static STRING* StringConstruct(STRING* text)
    {
        *(int*)text = 0;
        return text;
    }

    internal unsafe static void StringDestruct(STRING* text)
    {
        // A zero word means no buffer was allocated, so free is skipped.
        uint chars = (uint)(*(int*)text);
        if (chars != 0)
            free(chars);
    }

    internal unsafe static byte BoolVariableValue(BOOL_VARIABLE* variable)
    {
        return *(byte*)variable;
    }

    internal unsafe static void BoolVariableSet(BOOL_VARIABLE* variable, byte v)
    {
        *(byte*)variable = v;
    }

    internal unsafe static void ImageDestroy(IMAGE* image)
    {
        // The buffer at offset 20 is freed only when the byte at offset 4 is zero. The pointer is
        // cleared in either case, so a repeated call does not free it again.
        uint buffer = (uint)(*(int*)((nint)image + 20));
        if (buffer != 0 && *(byte*)((nint)image + 4) == 0)
            free(buffer);
        *(int*)((nint)image + 20) = 0;
        // A non-negative value at offset 32 is passed to close and then set to -1, so a second
        // destroy skips it.
        int file = (*(int*)((nint)image + 32));
        if (file >= 0)
        {
            close(file);
            *(int*)((nint)image + 32) = -1;
        }
        *(sbyte*)image = 0;
    }

    internal unsafe static byte* ImageBuffer(IMAGE* image)
    {
        // Returns the pointer at offset 20, which ImageDestroy sets to null.
        return (byte*)(*(int*)((nint)image + 20));
    }

    internal unsafe static ELIST_LINK* ElistLinkConstruct(ELIST_LINK* link)
    {
        *(int*)link = 0;
        return link;
    }

    /// <summary>
    /// Like the one-argument form, this ignores the source and zeroes the link word.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static ELIST_LINK* ElistLinkConstruct(ELIST_LINK* link, ELIST_LINK* source)
    {
        *(int*)link = 0;
        return link;
    }

    internal unsafe static ELIST* ElistConstruct(ELIST* list)
    {
        *(int*)list = 0;
        return list;
    }

    /// <summary>
    /// x goes in the 16-bit slot at offset 0 and y in the slot at offset 2, the same offsets that
    /// IcoordX and IcoordY read.
    /// </summary>
    internal unsafe static ICOORD* IcoordConstruct(ICOORD* coord, short xin, short yin)
    {
        *(short*)coord = xin;
        *(short*)((nint)coord + 2) = yin;
        return coord;
    }

    internal unsafe static void IcoordDestruct(ICOORD* coord)
    {
    }

    internal unsafe static void BoxDestruct(BOX* box)
    {
    }

    internal unsafe static BITS16* Bits16Construct(BITS16* bits)
    {
        *(short*)bits = 0;
        return bits;
    }

    /// <summary>
    /// Zeroes both words of the new link without reading the source, as ClistLinkCopy does.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static ELIST2_LINK* Elist2LinkCopy(ELIST2_LINK* link, ELIST2_LINK* source)
    {
        *(int*)((nint)link + 4) = 0;
        *(int*)link = 0;
        return link;
    }

    internal unsafe static ELIST2* Elist2Construct(ELIST2* list)
    {
        *(int*)list = 0;
        return list;
    }

    /// <summary>
    /// Sets the byte at offset 0 to 1, the float at offset 28 to 1.0 and every other listed field
    /// to zero. Because the value at offset 2 starts at 0, DenormDestruct deletes nothing for a
    /// newly built value.
    /// </summary>
    internal unsafe static DENORM* DenormConstruct(DENORM* denorm)
    {
        *(int*)((nint)denorm + 32) = 0;
        *(float*)((nint)denorm + 24) = default(float);
        *(float*)((nint)denorm + 28) = 1f;
        *(short*)((nint)denorm + 2) = 0;
        *(int*)((nint)denorm + 36) = 0;
        *(sbyte*)denorm = 1;
        *(double*)((nint)denorm + 8) = 0.0;
        *(double*)((nint)denorm + 16) = 0.0;
        return denorm;
    }

    internal unsafe static void DenormDestruct(DENORM* denorm)
    {
        // The pointer at offset 36 is deleted only when the 16-bit value at offset 2 is positive;
        // for 0 or a negative value nothing is freed.
        if (*(short*)((nint)denorm + 2) > 0)
            delete(*(int*)((nint)denorm + 36));
    }

    internal unsafe static BLOCK_LIST* BlockListConstruct(BLOCK_LIST* list)
    {
        *(int*)list = 0;
        return list;
    }

    /// <summary>
    /// The pointer word at offset 0 and the 16-bit value at offset 4 both start at zero.
    /// RejmapDestruct frees the first, and RejmapAcceptCount reads the second.
    /// </summary>
    internal unsafe static REJMAP* RejmapConstruct(REJMAP* rejmap)
    {
        *(int*)rejmap = 0;
        *(short*)((nint)rejmap + 4) = 0;
        return rejmap;
    }

    internal unsafe static void RejmapDestruct(REJMAP* rejmap)
    {
        uint entries = (uint)(*(int*)rejmap);
        if (entries != 0)
            free(entries);
    }

    internal unsafe static void TessDllApiConstruct(TessDllAPI* api)
    {
        // Builds the object in place with kdh and 0, the same call InitRecognize makes after
        // allocating.
        kdh(api, 0);
    }

    internal unsafe static void TessDllApiDestruct(TessDllAPI* api)
    {
        // The steps run in this order: end the page, free the static adaptedTemplates and set it
        // to null (this affects every instance), call program_editdown(0), then delete the object
        // at offset 4 if it is non-zero. The API storage itself is left allocated.
        EndPage(api);
        free_adapted_templates(adaptedTemplates);
        adaptedTemplates = null;
        program_editdown(0);
        uint owned = (uint)(*(int*)((nint)api + 4));
        if (owned != 0)
            delete(owned);
    }

    internal unsafe static int BeginPageDefault(TessDllAPI* api, uint xsize, uint ysize, byte* buf)
    {
        // Fixes bits per pixel at 1.
        return BeginPage(api, xsize, ysize, buf, (byte)1);
    }

    internal unsafe static int BeginPageUprightDefault(TessDllAPI* api, uint xsize, uint ysize, byte* buf)
    {
        return BeginPageUpright(api, xsize, ysize, buf, (byte)1);
    }

    internal unsafe static void* PageResDelete(PAGE_RES* pageRes, uint flags)
    {
        // kcx runs first. Bit 0 of flags then decides whether the storage is deleted, and the
        // pointer is returned either way.
        kcx(pageRes);
        if ((flags & 1u) != 0)
            delete(pageRes);
        return pageRes;
    }

    internal unsafe static ETEXT_STRUCT* RecognizeAllWords(TessDllAPI* api)
    {
        // Passes zero for all four bounds, the same arguments TessDllRecognize_all_Words uses on
        // the shared instance.
        return RecognizeBlock(api, 0u, 0u, 0u, 0u);
    }

    /// <summary>
    /// Order matters: the page is ended through EndPage before the adapted templates and the object at
    /// offset 4 are freed, and the API object itself is deleted last. recognize is cleared even
    /// when it was already null, so a second call does nothing.
    /// </summary>
    internal unsafe static void TessDllRelease()
    {
        if (recognize != null)
        {
            uint owned;
            var api = recognize;
            EndPage(recognize);
            free_adapted_templates(adaptedTemplates);
            adaptedTemplates = null;
            program_editdown(0);
            owned = (uint)(*(int*)((nint)api + 4));
            if (owned != 0)
                delete(owned);
            delete((void*)api);
        }
        recognize = null;
    }

    internal unsafe static void* TessDllApiDelete(TessDllAPI* api, uint flags)
    {
        // Performs the same teardown as TessDllApiDestruct, then deletes api when bit 0 of flags
        // is set; with flags 0 only the contents are released.
        EndPage(api);
        free_adapted_templates(adaptedTemplates);
        adaptedTemplates = null;
        program_editdown(0);
        uint owned = (uint)(*(int*)((nint)api + 4));
        if (owned != 0)
            delete(owned);
        if ((flags & 1u) != 0)
            delete(api);
        return api;
    }

    internal unsafe static int TessDllBeginPageBPP(uint xsize, uint ysize, byte* buf, byte bpp)
    {
        // With no language requested, the shared instance is rebuilt when it does not exist or
        // when current_lang is set. A non-null current_lang therefore always forces
        // TessDllInit(null).
        if (recognize == null || (current_lang != null))
            TessDllInit(null);
        return BeginPage(recognize, xsize, ysize, buf, bpp);
    }

    internal unsafe static int TessDllBeginPageLangBPP(uint xsize, uint ysize, byte* buf, sbyte* lang, byte bpp)
    {
        bool sameLanguage = false;
        // The current instance is reused only if it exists and lang and current_lang are both null
        // or both set; when both are set, they are compared byte by byte.
        if (recognize != null && (lang != null) == (current_lang != null))
        {
            if (lang == null)
                sameLanguage = true;
            else
            {
                sbyte* requested = lang;
                sbyte* current = current_lang;
                // Walks both strings while the bytes match and are not the terminator; the strings
                // are equal when the bytes where the walk stops are equal. For example, "eng"
                // against "eng" stops at both terminators and matches, while "eng" against "en"
                // stops at 'g' against 0 and differs.
                while (*requested == *current && *requested != 0)
                {
                    requested++;
                    current++;
                }
                sameLanguage = *requested == *current;
            }
        }
        // A missing instance, only one side being null, or differing text leads to
        // TessDllInit(lang) before the page starts.
        if (!sameLanguage)
            TessDllInit(lang);
        return BeginPage(recognize, xsize, ysize, buf, bpp);
    }

    internal unsafe static int TessDllBeginPageUprightBPP(uint xsize, uint ysize, byte* buf, sbyte* lang, byte bpp)
    {
        bool sameLanguage = false;
        // Uses the same language check as TessDllBeginPageLangBPP; only the final call differs,
        // which is BeginPageUpright.
        if (recognize != null && (lang != null) == (current_lang != null))
        {
            if (lang == null)
                sameLanguage = true;
            else
            {
                sbyte* requested = lang;
                sbyte* current = current_lang;
                while (*requested == *current && *requested != 0)
                {
                    requested++;
                    current++;
                }
                sameLanguage = *requested == *current;
            }
        }
        if (!sameLanguage)
            TessDllInit(lang);
        return BeginPageUpright(recognize, xsize, ysize, buf, bpp);
    }

    internal unsafe static int TessDllBeginPage(uint xsize, uint ysize, byte* buf)
    {
        // Follows the same reuse rule as TessDllBeginPageBPP, with bits per pixel fixed at 1.
        if (recognize == null || (current_lang != null))
            TessDllInit(null);
        return BeginPage(recognize, xsize, ysize, buf, (byte)1);
    }

    internal unsafe static int TessDllBeginPageLang(uint xsize, uint ysize, byte* buf, sbyte* lang)
    {
        // Uses the same language check as TessDllBeginPageLangBPP, with bits per pixel fixed at 1.
        bool sameLanguage = false;
        if (recognize != null && (lang != null) == (current_lang != null))
        {
            if (lang == null)
                sameLanguage = true;
            else
            {
                sbyte* requested = lang;
                sbyte* current = current_lang;
                while (*requested == *current && *requested != 0)
                {
                    requested++;
                    current++;
                }
                sameLanguage = *requested == *current;
            }
        }
        if (!sameLanguage)
            TessDllInit(lang);
        return BeginPage(recognize, xsize, ysize, buf, (byte)1);
    }

    internal unsafe static int TessDllBeginPageUpright(uint xsize, uint ysize, byte* buf, sbyte* lang)
    {
        // Uses the same language check and starts the page with BeginPageUpright at 1 bit per
        // pixel.
        bool sameLanguage = false;
        if (recognize != null && (lang != null) == (current_lang != null))
        {
            if (lang == null)
                sameLanguage = true;
            else
            {
                sbyte* requested = lang;
                sbyte* current = current_lang;
                while (*requested == *current && *requested != 0)
                {
                    requested++;
                    current++;
                }
                sameLanguage = *requested == *current;
            }
        }
        if (!sameLanguage)
            TessDllInit(lang);
        return BeginPageUpright(recognize, xsize, ysize, buf, (byte)1);
    }

    internal unsafe static void TessDllEndPage()
    {
        // Acts on the shared instance held in recognize.
        EndPage(recognize);
    }

    internal unsafe static ETEXT_STRUCT* TessDllRecognize_a_Block(uint left, uint right, uint top, uint bottom)
    {
        // Passes the bounds to RecognizeBlock in left, right, top, bottom order, on the shared
        // instance.
        return RecognizeBlock(recognize, left, right, top, bottom);
    }

    internal unsafe static ETEXT_STRUCT* TessDllRecognize_all_Words()
    {
        return RecognizeBlock(recognize, 0u, 0u, 0u, 0u);
    }

    internal unsafe static void ReleaseRecognize()
    {
        // Performs the same teardown as TessDllRelease.
        if (recognize != null)
        {
            uint owned;
            var api = recognize;
            EndPage(recognize);
            free_adapted_templates(adaptedTemplates);
            adaptedTemplates = null;
            program_editdown(0);
            owned = (uint)(*(int*)((nint)api + 4));
            if (owned != 0)
                delete(owned);
            delete((void*)api);
        }
        recognize = null;
    }

    internal unsafe static void* InitRecognize()
    {
        TessDllAPI* result;
        // Any existing instance is fully torn down and deleted first, so at most one instance is
        // held at a time.
        if (recognize != null)
        {
            uint owned;
            var api = recognize;
            EndPage(recognize);
            free_adapted_templates(adaptedTemplates);
            adaptedTemplates = null;
            program_editdown(0);
            owned = (uint)(*(int*)((nint)api + 4));
            if (owned != 0)
                delete(owned);
            delete((void*)api);
            recognize = null;
        }
        // Allocates 12 bytes and constructs them with kdh. If kdh throws, constructed stays false
        // and the finally block deletes the raw allocation before the exception moves on. A null
        // allocation skips construction and leaves recognize null.
        TessDllAPI* created = (TessDllAPI*)@new(12u);
        bool constructed = false;
        try
        {
            if (created != null)
                result = kdh(created, 0);
            else
                result = null;
            constructed = true;
        }
        finally
        {
            if (!constructed)
                delete((void*)created);
        }
        recognize = result;
        return result;
    }

    internal unsafe static int CreateRecognize(uint xsize, uint ysize, byte* buf)
    {
        // Always replaces the shared instance before starting the page at 1 bit per pixel.
        InitRecognize();
        return BeginPage(recognize, xsize, ysize, buf, (byte)1);
    }

    internal unsafe static ETEXT_STRUCT* reconize_a_word(uint left, uint right, uint top, uint bottom)
    {
        return RecognizeBlock(recognize, left, right, top, bottom);
    }

    internal unsafe static sbyte* strchr(sbyte* _Str, int _Ch)
    {
        return FindChar(_Str, _Ch);
    }

    internal unsafe static sbyte* StringCharAt(STRING* text, int index)
    {
        // Adds index to the buffer address with no length check, so the caller must keep index
        // inside the stored characters.
        return (sbyte*)(*(int*)text + index);
    }

    internal unsafe static byte StringContains(STRING* text, sbyte c)
    {
        uint chars = (uint)(*(int*)text);
        // Returns 1 when a buffer exists and either c is 0 or FindChar finds c; a c of 0 counts as
        // present without a search. With no buffer, the result is 0 even for a c of 0.
        if (chars != 0u && (c == 0 || FindChar((sbyte*)chars, (int)c) != null))
            return 1;
        return 0;
    }

    internal unsafe static sbyte* StringChars(STRING* text)
    {
        return (sbyte*)(*(int*)text);
    }

    internal unsafe static int IntVariableValue(INT_VARIABLE* variable)
    {
        return *(int*)variable;
    }

    internal unsafe static STRING* StringVariableString(STRING_VARIABLE* variable)
    {
        // The STRING sits at offset 0 of the variable, so the variable pointer is returned
        // unchanged.
        return (STRING*)variable;
    }

    internal unsafe static sbyte* StringVariableChars(STRING_VARIABLE* variable)
    {
        return (sbyte*)(*(int*)variable);
    }

    internal unsafe static double DoubleVariableValue(double_VARIABLE* variable)
    {
        return *(double*)variable;
    }

    internal unsafe static byte Bits16Bit(BITS16* bits, byte bit_num)
    {
        // Shifts the 16-bit word right by bit_num and keeps the lowest bit. For the value 0x0004,
        // bit_num 2 gives 1 and bit_num 1 gives 0.
        return (byte)((byte)(*(ushort*)bits >> (int)bit_num) & 1u);
    }

    internal unsafe static byte ElistEmpty(ELIST* list)
    {
        // A list is empty when its first word is zero, the value that ElistConstruct writes.
        byte empty = (byte)(*(int*)list == 0 ? 1 : 0);
        return empty;
    }

    internal unsafe static ELIST_ITERATOR* ElistIteratorConstruct(ELIST_ITERATOR* iterator)
    {
        *(int*)iterator = 0;
        return iterator;
    }

    internal unsafe static ELIST_LINK* ElistIteratorData(ELIST_ITERATOR* iterator)
    {
        // Reads the current element from offset 8, the same offset that the typed iterator
        // accessors below use.
        return (ELIST_LINK*)(*(int*)((nint)iterator + 8));
    }

    internal unsafe static ELIST_ITERATOR* ElistIteratorConstruct(ELIST_ITERATOR* iterator, ELIST* list_to_iterate)
    {
        // Leaves the set-up of the iterator over the list to keg.
        keg(iterator, list_to_iterate);
        return iterator;
    }

    internal unsafe static void ElistIteratorMarkCycle(ELIST_ITERATOR* iterator)
    {
        // A non-null element at offset 8 is copied to offset 20; otherwise the byte at offset 17
        // is set to 1. In both cases the byte at offset 24 is cleared.
        uint current = (uint)(*(int*)((nint)iterator + 8));
        if (current != 0)
            *(int*)((nint)iterator + 20) = (int)current;
        else
            *(sbyte*)((nint)iterator + 17) = 1;
        *(sbyte*)((nint)iterator + 24) = 0;
    }

    internal unsafe static short IcoordX(ICOORD* coord)
    {
        return *(short*)coord;
    }

    internal unsafe static short IcoordY(ICOORD* coord)
    {
        return *(short*)((nint)coord + 2);
    }

    /// <summary>
    /// The box starts inverted, with left and bottom at 32767 and right and top at -32767. Since
    /// left is greater than right, BoxNull returns 1 and BoxWidth and BoxHeight return 0 until the
    /// box is set.
    /// </summary>
    internal unsafe static BOX* BoxConstruct(BOX* box)
    {
        *(short*)box = short.MaxValue;
        *(short*)((nint)box + 2) = short.MaxValue;
        *(short*)((nint)box + 4) = -32767;
        *(short*)((nint)box + 4 + 2) = -32767;
        return box;
    }

    internal unsafe static byte BoxNull(BOX* box)
    {
        byte isNull;
        // The layout is left at offset 0, bottom at 2, right at 4 and top at 6. A box is not null
        // when left <= right and top >= bottom, so a box whose edges meet, with left equal to
        // right and bottom equal to top, is not null.
        if ((*(short*)box) <= (*(short*)((nint)box + 4)) && (*(short*)((nint)box + 6)) >= (*(short*)((nint)box + 2)))
            isNull = 0;
        else
            isNull = 1;
        return isNull;
    }

    internal unsafe static short BoxTop(BOX* box)
    {
        return *(short*)((nint)box + 6);
    }

    internal unsafe static short BoxBottom(BOX* box)
    {
        return *(short*)((nint)box + 2);
    }

    internal unsafe static short BoxLeft(BOX* box)
    {
        return *(short*)box;
    }

    internal unsafe static short BoxRight(BOX* box)
    {
        return *(short*)((nint)box + 4);
    }

    internal unsafe static short BoxHeight(BOX* box)
    {
        // Height is top minus bottom, but only for a box that passes the not-null test. For
        // example, left 10, right 20, bottom 5 and top 15 give 10, while left 30 with right 20
        // gives 0.
        if (*(short*)box <= *(short*)((nint)box + 4))
        {
            short bottom;
            short top = *(short*)((nint)box + 6);
            bottom = *(short*)((nint)box + 2);
            if (top >= bottom)
                return (short)(top - bottom);
        }
        return 0;
    }

    internal unsafe static short BoxWidth(BOX* box)
    {
        short left;
        short right = *(short*)((nint)box + 4);
        left = *(short*)box;
        // Width is right minus left under the same not-null test; for the box with left 10, right
        // 20, bottom 5 and top 15, it is 10.
        if (left <= right && (*(short*)((nint)box + 6)) >= (*(short*)((nint)box + 2)))
            return (short)(right - left);
        return 0;
    }

    internal unsafe static C_BLOB_LIST* CBlobListConstruct(C_BLOB_LIST* list)
    {
        *(int*)list = 0;
        return list;
    }

    internal unsafe static OUTLINE_IT* OutlineItConstruct(OUTLINE_IT* iterator)
    {
        *(int*)iterator = 0;
        return iterator;
    }

    internal unsafe static OUTLINE_LIST* PblobOutlineList(PBLOB* blob)
    {
        // Returns the address of the list embedded at offset 4, not a pointer stored there.
        return (OUTLINE_LIST*)((nint)blob + 4);
    }

    internal unsafe static PBLOB_IT* PblobItConstruct(PBLOB_IT* iterator)
    {
        *(int*)iterator = 0;
        return iterator;
    }

    internal unsafe static PBLOB_IT* PblobItConstruct(PBLOB_IT* iterator, PBLOB_LIST* list)
    {
        keg((ELIST_ITERATOR*)iterator, (ELIST*)list);
        return iterator;
    }

    internal unsafe static PBLOB* PblobItData(PBLOB_IT* iterator)
    {
        // Performs the same offset-8 read as ElistIteratorData, typed as a blob.
        return (PBLOB*)(*(int*)((nint)iterator + 8));
    }

    internal unsafe static PBLOB* PblobItDataRelative(PBLOB_IT* iterator, sbyte offset)
    {
        return (PBLOB*)mpq((ELIST_ITERATOR*)iterator, offset);
    }

    internal unsafe static PBLOB* PblobItForward(PBLOB_IT* iterator)
    {
        return (PBLOB*)mpp((ELIST_ITERATOR*)iterator);
    }

    internal unsafe static PBLOB* PblobItExtract(PBLOB_IT* iterator)
    {
        return (PBLOB*)kek((ELIST_ITERATOR*)iterator);
    }

    internal unsafe static byte WerdFlag(WERD* word, WERD_FLAGS mask)
    {
        // mask is used as a bit index into the 16-bit word at offset 6; for example, mask 3 with
        // the word 0x0008 gives 1.
        return (byte)((byte)(*(ushort*)((nint)word + 6) >> (int)mask) & 1u);
    }

    internal unsafe static STRING* WerdChoiceString(WERD_CHOICE* choice)
    {
        // The text STRING is at offset 0 and the lengths STRING at offset 4, so both methods
        // return addresses inside the choice.
        return (STRING*)choice;
    }

    internal unsafe static STRING* WerdChoiceLengths(WERD_CHOICE* choice)
    {
        return (STRING*)((nint)choice + 4);
    }

    internal unsafe static byte WerdChoicePermuter(WERD_CHOICE* choice)
    {
        return *(byte*)((nint)choice + 16);
    }

    internal unsafe static int ImageXSize(IMAGE* image)
    {
        return *(int*)((nint)image + 8);
    }

    internal unsafe static int ImageYSize(IMAGE* image)
    {
        return *(int*)((nint)image + 12);
    }

    internal unsafe static int ImageBpp(IMAGE* image)
    {
        return *(int*)((nint)image + 16);
    }

    internal unsafe static void ImageLineDestruct(IMAGELINE* line)
    {
        // Frees the buffer at offset 8 only when it is non-zero.
        uint pixels = (uint)(*(int*)((nint)line + 8));
        if (pixels != 0)
            free(pixels);
    }

    internal unsafe static PIXROW_IT* PixrowItConstruct(PIXROW_IT* iterator)
    {
        *(int*)iterator = 0;
        return iterator;
    }

    internal unsafe static PIXROW* PixrowItData(PIXROW_IT* iterator)
    {
        return (PIXROW*)(*(int*)((nint)iterator + 8));
    }

    internal unsafe static PIXROW* PixrowItForward(PIXROW_IT* iterator)
    {
        return (PIXROW*)mpp((ELIST_ITERATOR*)iterator);
    }

    internal unsafe static byte RejAccepted(REJ* rej)
    {
        // A REJ is accepted when miw returns zero. RejRecoverable applies to rejected entries and
        // also requires mip to return zero.
        byte accepted = (byte)(miw(rej) == 0 ? 1 : 0);
        return accepted;
    }

    internal unsafe static byte RejRecoverable(REJ* rej)
    {
        byte recoverable;
        if (miw(rej) != 0 && mip(rej) == 0)
            recoverable = 1;
        else
            recoverable = 0;
        return recoverable;
    }

    internal unsafe static short RejmapAcceptCount(REJMAP* rejmap)
    {
        // Subtracts mkc's result from the 16-bit value at offset 4; with 5 stored there and mkc
        // returning 2, the result is 3.
        return (short)(*(short*)((nint)rejmap + 4) - mkc(rejmap));
    }

    internal unsafe static CHAR_SAMPLE_LIST* CharSampleListConstruct(CHAR_SAMPLE_LIST* list)
    {
        *(int*)list = 0;
        return list;
    }

    internal unsafe static CHAR_SAMPLE_IT* CharSampleItConstruct(CHAR_SAMPLE_IT* iterator, CHAR_SAMPLE_LIST* list)
    {
        keg((ELIST_ITERATOR*)iterator, (ELIST*)list);
        return iterator;
    }

    internal unsafe static CHAR_SAMPLE* CharSampleItData(CHAR_SAMPLE_IT* iterator)
    {
        return (CHAR_SAMPLE*)(*(int*)((nint)iterator + 8));
    }

    internal unsafe static CHAR_SAMPLE* CharSampleItForward(CHAR_SAMPLE_IT* iterator)
    {
        return (CHAR_SAMPLE*)mpp((ELIST_ITERATOR*)iterator);
    }

    internal unsafe static CHAR_SAMPLE* CharSampleItExtract(CHAR_SAMPLE_IT* iterator)
    {
        return (CHAR_SAMPLE*)kek((ELIST_ITERATOR*)iterator);
    }

    internal unsafe static CHAR_SAMPLES_IT* CharSamplesItConstruct(CHAR_SAMPLES_IT* iterator, CHAR_SAMPLES_LIST* list)
    {
        keg((ELIST_ITERATOR*)iterator, (ELIST*)list);
        return iterator;
    }

    internal unsafe static CHAR_SAMPLES* CharSamplesItData(CHAR_SAMPLES_IT* iterator)
    {
        return (CHAR_SAMPLES*)(*(int*)((nint)iterator + 8));
    }

    internal unsafe static CHAR_SAMPLES* CharSamplesItForward(CHAR_SAMPLES_IT* iterator)
    {
        return (CHAR_SAMPLES*)mpp((ELIST_ITERATOR*)iterator);
    }

    internal unsafe static void* ImageDelete(IMAGE* image, uint flags)
    {
        // Performs the same teardown as ImageDestroy. Bit 0 of flags then decides whether the
        // image storage is deleted, and the pointer is returned either way.
        uint buffer = (uint)(*(int*)((nint)image + 20));
        if (buffer != 0 && *(byte*)((nint)image + 4) == 0)
            free(buffer);
        *(int*)((nint)image + 20) = 0;
        int file = (*(int*)((nint)image + 32));
        if (file >= 0)
        {
            close(file);
            *(int*)((nint)image + 32) = -1;
        }
        *(sbyte*)image = 0;
        if ((flags & 1u) != 0)
            delete(image);
        return image;
    }

    internal unsafe static int CharSamplesCount(CHAR_SAMPLES* samples)
    {
        // Counts the list embedded at offset 20 by passing its address to mpk.
        return mpk((ELIST*)((nint)samples + 20));
    }

    internal unsafe static CHAR_PROTO* CharSamplesProto(CHAR_SAMPLES* samples)
    {
        // Returns the pointer stored at offset 12.
        return (CHAR_PROTO*)(*(int*)((nint)samples + 12));
    }
}
