using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;
using CrtImplementationDetails;
using DoxEngine;

internal unsafe partial class Module1
{
    /// <summary>
    /// Marker for the first initialization stage; ResetStateOne returns it to NotStarted.
    /// FixedAddressValueType keeps each of these static value-type fields at one address for the
    /// life of the domain, so native code can hold a pointer to it.
    /// </summary>
    [FixedAddressValueType]
    internal static Progress.State initStateOne;

    /// <summary>
    /// ResetIsDefaultDomain sets this flag back to false.
    /// </summary>
    [FixedAddressValueType]
    internal static bool isDefaultDomain;

    /// <summary>
    /// Once-only guard for DomainUnload. The first caller swaps it from 0 to 1 with
    /// Interlocked.Exchange and does the unload work; any later caller reads back 1 and does
    /// nothing. ResetUninitialized puts it back to 0.
    /// </summary>
    [FixedAddressValueType]
    internal static int uninitialized;

    /// <summary>
    /// Marker for the second initialization stage; ResetStateTwo returns it to NotStarted.
    /// </summary>
    [FixedAddressValueType]
    internal static Progress.State initStateTwo;

    /// <summary>
    /// Nonzero once the module counts as initialized. DomainUnload does nothing while it is 0, and
    /// ResetInitialized clears it.
    /// </summary>
    [FixedAddressValueType]
    internal static int initialized;

    /// <summary>
    /// Marker for the third initialization stage; ResetStateThree returns it to NotStarted.
    /// </summary>
    [FixedAddressValueType]
    internal static Progress.State initStateThree;

    /// <summary>
    /// Marker for the fourth initialization stage; ResetStateFour returns it to NotStarted.
    /// </summary>
    [FixedAddressValueType]
    internal static Progress.State initStateFour;

    /// <summary>
    /// A GcRoot stores a GCHandle value in its first 32-bit word, with zero meaning no object, as
    /// GcRootConstruct and GcRootGetValue show.
    /// </summary>
    [FixedAddressValueType]
    internal static GcRoot lockHandle;

    /// <summary>
    /// Start of the per-domain exit list. _initatexit_app_domain points it at a 128-byte block from
    /// Marshal.AllocHGlobal.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitbegin_app_domain;

    /// <summary>
    /// Next free slot of the per-domain exit list. It equals the start pointer while the list is
    /// empty.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitend_app_domain;

    /// <summary>
    /// Number of slots in the per-domain exit list. _initatexit_app_domain sets it to 32, which is
    /// 128 bytes at 4 bytes per entry.
    /// </summary>
    [FixedAddressValueType]
    internal static uint __exit_list_size_app_domain;

    /// <summary>
    /// Methods marked MethodImplOptions.Unmanaged have no managed body here, so calls go straight
    /// to native code. SuppressUnmanagedCodeSecurity skips the unmanaged-code permission stack walk
    /// on each call.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void* _getFiberPtrId();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void _amsg_exit(int code);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void __security_init_cookie();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void Sleep(uint milliseconds);

    /// <summary>
    /// InitializeLanguageSupport reports a failed load through this routine, passing the message
    /// currently held by the LanguageSupport handle and the caught exception as the inner
    /// exception.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void ThrowModuleLoadException(string message, Exception innerException);

    /// <summary>
    /// Overload that takes only the message, with no inner exception.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void ThrowModuleLoadException(string message);

    /// <summary>
    /// Like the other DllImport declarations here, this binds to the export named in EntryPoint,
    /// not to the method name, in the C runtime DLL given in the attribute, using the cdecl
    /// convention.
    /// </summary>
    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001?_Xbad_function_call@std@@YAXXZ", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void ThrowBadFunctionCall();

    /// <summary>
    /// CleanupLanguageSupport calls this when cleanup itself fails. It passes the original load
    /// exception and the cleanup exception, or null when a non-Exception object was thrown.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void ThrowNestedException(Exception innerException, Exception nestedException);

    /// <summary>
    /// RegisterUninitializer passes DomainUnload to this routine wrapped in an EventHandler.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void RegisterModuleUninitializer(EventHandler handler);

    /// <summary>
    /// NativeExitCallback calls this only when hv is set, and then resets the native startup state
    /// to uninitialized.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void _cexit();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void terminate();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int __FrameUnwindFilter(_EXCEPTION_POINTERS* exceptionPointers);

    /// <summary>
    /// Wrappers over native exception and string members. Each takes the native object's address as
    /// pThis; construct calls build into storage the caller already owns.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void ExceptionDestroy(std.exception* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe sbyte* ExceptionWhat(std.exception* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.exception* ExceptionConstruct(std.exception* pThis, std.exception* other);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void StringDestroy(std.String* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void NativeRelease(void* block);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe sbyte* StringCStr(std.String* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringConstruct(std.String* pThis, std.String* other);

    /// <summary>
    /// Frees a native block. The destroy paths here call it after per-element cleanup; the
    /// two-argument overload further down is a separate method whose body is empty.
    /// </summary>
    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001??3@YAXPAX@Z", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void delete(void* block);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void InputStreamDestroy(std.InputStringStream* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void OutputStringStreamDestroy(std.OutputStringStream* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.InputStringStream* InputStreamConstruct(std.InputStringStream* pThis, std.String* text, int mode, int protection);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStringStream* OutputStringStreamConstruct(std.OutputStringStream* pThis, int mode, int protection);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* OutputStringStreamStr(std.OutputStringStream* pThis, std.String* result);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.exception* ExceptionConstruct(std.exception* pThis, sbyte** message);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.exception* ExceptionConstruct(std.exception* pThis);

    /// <summary>
    /// Native C++ exception support, bound by export name. _CxxThrowException uses the stdcall
    /// convention; the others in this group use cdecl.
    /// </summary>
    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "\u0001_CxxThrowException", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void _CxxThrowException(void* pExceptionObject, _s__ThrowInfo* throwInfo);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001__CxxUnregisterExceptionObject", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void __CxxUnregisterExceptionObject(void* pExcept, int frameInfo);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001__CxxQueryExceptionSize", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static int __CxxQueryExceptionSize();

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001__CxxDetectRethrow", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int __CxxDetectRethrow(void* exception);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001__CxxRegisterExceptionObject", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int __CxxRegisterExceptionObject(void* pExceptionObject, void* frameInfo);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001__CxxExceptionFilter", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int __CxxExceptionFilter(void* ppExcept, void* handler, int adjectives, void* frameInfo);

    /// <summary>
    /// Reports an invalid argument to the C runtime. The checked iterator and vector helpers call
    /// it when container words differ, a container word is zero, or a position falls out of range.
    /// If it returns, the caller goes on with the statements that follow the call.
    /// </summary>
    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001_invalid_parameter_noinfo", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static void _invalid_parameter_noinfo();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.WideString* WideStringConstruct(std.WideString* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.WideString* WideStringConstruct(std.WideString* pThis, std.WideString* other);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.WideString* WideStringConstruct(std.WideString* pThis, char* text);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringConstruct(std.String* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringConstruct(std.String* pThis, sbyte* text);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe char* WideStringCStr(std.WideString* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void WideStringDestroy(std.WideString* pThis);

    /// <summary>
    /// Native allocator for raw blocks. CreateHtmlWriter, CreateRtfReader and the command-element
    /// copy paths check its result for null before constructing into the block.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void* @new(uint size);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static unsafe bool StringComparePrimary(std.String* left, std.String* right);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static unsafe bool StringEquals(std.String* left, std.String* right);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringAppend(std.String* pThis, std.String* other);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.StringIterator* StringBegin(std.String* pThis, std.StringIterator* result);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe uint StringLength(std.String* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe uint StringFind(std.String* pThis, sbyte* text, uint offset);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringSubstring(std.String* pThis, std.String* result, uint offset, uint count);

    /// <summary>
    /// Reads the next character from a native input stream as an int. SkipGroup and SkipDestination
    /// treat -1 as the end of input.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int StreamGet(std.InputStream* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int StreamBufferPutN(std.StreamBuffer* pThis, sbyte* text, int count);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe sbyte IosFill(std.Ios* pThis);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001_purecall", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static int _purecall();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int IosWidth(std.ios_base* pThis, int width);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int StreamBufferPutChar(std.StreamBuffer* pThis, sbyte character);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int IosFlags(std.ios_base* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void StreamBufferLock(std.StreamBuffer* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static bool UncaughtException();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void OutputStreamOsfx(std.OutputStream* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStream* OutputStreamFlush(std.OutputStream* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void StreamBufferUnlock(std.StreamBuffer* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStream* IosTie(std.Ios* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static unsafe bool IosGood(std.ios_base* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int IosWidth(std.ios_base* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe void IosSetState(std.Ios* pThis, int state, [MarshalAs(UnmanagedType.U1)] bool reraise);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static unsafe bool CompareIntValues(int* left, int* right);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.StreamBuffer* IosRdbuf(std.Ios* pThis);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001_initatexit_m", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static int InitAtExitNative();

    /// <summary>
    /// Standard C library functions, bound by export name with the cdecl convention.
    /// </summary>
    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001strlen", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe uint strlen(sbyte* text);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe sbyte* StringData(std.String* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int StringCompare(std.String* pThis, sbyte* text);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStream* WriteEndLine(std.OutputStream* stream);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStream* OutputStreamInsertString(std.OutputStream* stream, std.String* text);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001toupper", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static int toupper(int character);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.StringIterator* StringEnd(std.String* pThis, std.StringIterator* result);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static unsafe bool StringEquals(std.String* left, sbyte* right);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringAssignChar(std.String* pThis, sbyte character);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static unsafe bool IosStateCheck(std.ios_base* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringAppend(std.String* pThis, sbyte character);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStream* OutputStreamInsertInt(std.OutputStream* pThis, int value);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static unsafe bool StringCompareSecondary(std.String* left, std.String* right);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringConstruct(std.String* pThis, std.String* other, uint offset, uint count);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStream* OutputStreamInsertNumber(std.OutputStream* pThis, int value);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.InputStream* InputStreamAdvance(std.InputStream* pThis);

    /// <summary>
    /// Copies count bytes from source to destination and allows the two ranges to overlap. The int
    /// and pointer copy helpers below pass the same byte count as both destinationSize and count.
    /// </summary>
    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001memmove_s", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int memmove_s(void* destination, uint destinationSize, void* source, uint count);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringAssign(std.String* pThis, sbyte* text);

    [DllImport("msvcrt120_clr0400.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "\u0001atoi", SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe int atoi(sbyte* text);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe sbyte* StringAt(std.String* pThis, uint position);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.String* StringAssignRepeated(std.String* pThis, uint count, sbyte character);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.aw* CopyNativeObjectA(std.aw* pThis, std.aw* other);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.an* CopyNativeObjectB(std.an* pThis, std.an* other);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    public extern static unsafe std.OutputStream* OutputStreamPutChar(std.OutputStream* pThis, sbyte character);

    /// <summary>
    /// uint.MaxValue in __native_dllmain_reason marks that no loader reason has been recorded.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool DllMainReasonKnown()
    {
        return __native_dllmain_reason != uint.MaxValue;
    }

    /// <summary>
    /// 1 is the process-attach reason code that Windows passes to a DLL entry point.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsProcessAttach()
    {
        return __native_dllmain_reason == 1;
    }

    /// <summary>
    /// 0 is the process-detach reason code.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsProcessDetach()
    {
        return __native_dllmain_reason == 0;
    }

    /// <summary>
    /// Uses the same uint.MaxValue convention as DllMainReasonKnown, but applied to
    /// __native_vcclrit_reason.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool VcclritReasonKnown()
    {
        return __native_vcclrit_reason != uint.MaxValue;
    }

    /// <summary>
    /// True when the loader reason is not a plain attach or detach: no reason recorded, a vcclrit
    /// reason recorded, or a reason other than 1 or 0. Example: reason 2 with no vcclrit reason
    /// gives true; reason 1 with no vcclrit reason gives false.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool DllMainStateAmbiguous()
    {
        return __native_dllmain_reason == uint.MaxValue || __native_vcclrit_reason != uint.MaxValue || __native_dllmain_reason != 1 && __native_dllmain_reason != 0;
    }

    /// <summary>
    /// Ignores the cookie and reports success with 0. The GC.KeepAlive call only touches a freshly
    /// boxed constant, not any object the caller holds.
    /// </summary>
    internal static unsafe int NoOpCookieCallback(void* cookie)
    {
        GC.KeepAlive(int.MaxValue);
        return 0;
    }

    /// <summary>
    /// Because &amp;&amp; binds tighter than ||, two conditions are tested separately: acv() holds
    /// and hk is false, or acw() holds, hm is false and the native startup state is still
    /// uninitialized. Either one makes the result true.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool NeedsInitialization()
    {
        return acv() && !hk || (acw() && !hm && __native_startup_state == __enative_startup_state.__native_startup_state_uninitialized);
    }

    /// <summary>
    /// Returns the hl flag unchanged.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool ReadInitializationFlag()
    {
        return hl;
    }

    /// <summary>
    /// Each Reset method returns one module-state field to its default. None of them takes a lock
    /// or touches any other field.
    /// </summary>
    internal static void ResetInitialized()
    {
        initialized = 0;
    }

    internal static void ResetUninitialized()
    {
        uninitialized = 0;
    }

    internal static void ResetIsDefaultDomain()
    {
        isDefaultDomain = false;
    }

    internal static void ResetStateThree()
    {
        initStateThree = Progress.State.NotStarted;
    }

    internal static void ResetStateTwo()
    {
        initStateTwo = Progress.State.NotStarted;
    }

    internal static void ResetStateFour()
    {
        initStateFour = Progress.State.NotStarted;
    }

    internal static void ResetStateOne()
    {
        initStateOne = Progress.State.NotStarted;
    }

    /// <summary>
    /// The message is stored in the handle before acz runs. Any code that reads the handle with
    /// GetHandleString after acz fails therefore sees this stage's text rather than an earlier one.
    /// </summary>
    internal static unsafe void InitializeDefaultDomain(LanguageSupport* pThis)
    {
        SetHandleTarget((StringHandle*)pThis, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
        acz();
    }

    /// <summary>
    /// Same pattern as InitializeDefaultDomain: the failure message is set first, then DomainUnload
    /// is handed over as an EventHandler.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe void RegisterUninitializer(LanguageSupport* pThis)
    {
        SetHandleTarget((StringHandle*)pThis, "The C++ module failed to load during registration for the unload events.\n");
        RegisterModuleUninitializer(new EventHandler(DomainUnload));
    }

    /// <summary>
    /// Thin wrapper that CleanupLanguageSupport uses to run _app_exit_callback.
    /// </summary>
    internal static void InvokeAppExitCallback()
    {
        _app_exit_callback();
    }

    /// <summary>
    /// Runs _exit_callback, then clears hk. When hv is set it also calls _cexit, marks the native
    /// startup state uninitialized and clears hv, so a second call skips that block. hm is cleared
    /// in every case, 0 is returned, and the cookie is not read.
    /// </summary>
    internal static unsafe int NativeExitCallback(void* cookie)
    {
        _exit_callback();
        hk = false;
        if (hv)
        {
            _cexit();
            __native_startup_state = __enative_startup_state.__native_startup_state_uninitialized;
            hv = false;
        }

        hm = false;
        return 0;
    }

    [PrePrepareMethod]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    internal static void DomainUnload(object source, EventArgs arguments)
    {
        // The Exchange lets the body run at most once while uninitialized stays 1, even if several
        // unload events arrive: the first caller turns it from 0 to 1, and later callers read back
        // 1 and skip the body.
        if (initialized != 0 && Interlocked.Exchange(ref uninitialized, 1) == 0)
        {
            // hn counts users of the module. Only the caller whose decrement brings it to 0 runs
            // adr, and it does so after the exit callback. Example: hn at 2 drops to 1 here and
            // adr is skipped; a later decrement from 1 to 0 runs it.
            bool lastUser = Interlocked.Decrement(ref hn) == 0;
            _app_exit_callback();
            if (lastUser)
            {
                adr();
            }
        }
    }

    /// <summary>
    /// Undoes the hn increment of a failed load: it runs the exit callback and, for the last user,
    /// adr. Any exception from this cleanup is rethrown through ThrowNestedException together with
    /// innerException, the load failure that led here. The bare catch covers thrown objects that
    /// are not Exceptions and passes null for them.
    /// </summary>
    [DebuggerStepThrough]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    internal static unsafe void CleanupLanguageSupport(LanguageSupport* r, Exception innerException)
    {
        try
        {
            bool lastUser = Interlocked.Decrement(ref hn) == 0;
            InvokeAppExitCallback();
            if (lastUser)
            {
                adr();
            }
        }
        catch (Exception ex)
        {
            ThrowNestedException(innerException, ex);
        }
        catch
        {
            ThrowNestedException(innerException, null);
        }
    }

    /// <summary>
    /// Loads the module for this domain. It sets a generic failure message, raises hn, then calls
    /// ado. On failure it undoes the count only if the count was raised, then throws a module load
    /// exception carrying whatever message the handle holds at that moment.
    /// </summary>
    [DebuggerStepThrough]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    internal static unsafe void InitializeLanguageSupport(LanguageSupport* pThis)
    {
        bool incremented = false;
        // Marks the following try as a constrained execution region, so the runtime prepares its
        // handlers before the try body starts running.
        RuntimeHelpers.PrepareConstrainedRegions();
        try
        {
            // This generic text is the reported message unless a later stage stores its own text
            // in the same handle before failing.
            SetHandleTarget((StringHandle*)pThis, "The C++ module failed to load.\n");
            RuntimeHelpers.PrepareConstrainedRegions();
            // The empty try with the work in finally is a constrained region: a thread abort
            // cannot land between the increment and setting incremented, so incremented is true
            // exactly when the count was raised.
            try
            {
            }
            finally
            {
                Interlocked.Increment(ref hn);
                incremented = true;
            }

            // ado receives the same LanguageSupport pointer, so any message it stores in the
            // handle replaces the generic one.
            ado(pThis);
        }
        catch (Exception ex)
        {
            // Cleanup runs only if the increment happened, which keeps hn balanced. A failure in
            // SetHandleTarget, before the finally block, leaves hn untouched and needs no
            // decrement.
            if (incremented)
            {
                CleanupLanguageSupport(pThis, ex);
            }

            // The message is read after cleanup, so the exception reports the last text stored in
            // the handle, not necessarily the generic one.
            ThrowModuleLoadException(GetHandleString((StringHandle*)pThis), ex);
        }
        catch
        {
            // Same handling for a thrown object that is not an Exception; cleanup and the load
            // exception get null in place of an inner exception.
            if (incremented)
            {
                CleanupLanguageSupport(pThis, null);
            }

            ThrowModuleLoadException(GetHandleString((StringHandle*)pThis), null);
        }
    }

    /// <summary>
    /// Allocates a handle with no target into the object's first word. SetHandleTarget later stores
    /// message strings in it, and LanguageSupportDestroy frees it.
    /// </summary>
    internal static unsafe LanguageSupport* LanguageSupportConstruct(LanguageSupport* pThis)
    {
        AllocHandle((StringHandle*)pThis);
        return pThis;
    }

    /// <summary>
    /// Frees the handle allocated by LanguageSupportConstruct and zeroes the word, through
    /// FreeHandle.
    /// </summary>
    internal static unsafe void LanguageSupportDestroy(LanguageSupport* pThis)
    {
        FreeHandle((StringHandle*)pThis);
    }

    /// <summary>
    /// GCHandle.Alloc(null) creates a normal handle that keeps nothing alive until a target is set.
    /// The handle value is stored in the object's 32-bit first word, the same word that FreeHandle,
    /// SetHandleTarget and GetHandleString read back.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe StringHandle* AllocHandle(StringHandle* gcHandle)
    {
        IntPtr intPtr = (IntPtr)GCHandle.Alloc(null);
        *(int*)gcHandle = (int)intPtr.ToPointer();
        return gcHandle;
    }

    /// <summary>
    /// Frees the handle, then zeroes the word so it no longer holds the freed handle's value.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe void FreeHandle(StringHandle* gcHandle)
    {
        IntPtr value = new IntPtr(*(int*)gcHandle);
        ((GCHandle)value).Free();
        *(int*)gcHandle = 0;
    }

    /// <summary>
    /// Reuses the existing handle and only replaces its target. No handle is allocated, so repeated
    /// calls do not add handles, and the previous string becomes collectable.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe StringHandle* SetHandleTarget(StringHandle* gcHandle, string target)
    {
        IntPtr value = new IntPtr(*(int*)gcHandle);
        GCHandle handle = (GCHandle)value;
        handle.Target = target;
        return gcHandle;
    }

    /// <summary>
    /// Returns null if no target has been set. The cast throws InvalidCastException if the target
    /// is something other than a string.
    /// </summary>
    internal static unsafe string GetHandleString(StringHandle* gcHandle)
    {
        IntPtr value = new IntPtr(*(int*)gcHandle);
        GCHandle handle = (GCHandle)value;
        return (string)handle.Target;
    }

    /// <summary>
    /// Passes the address of aeh to _atexit_m_appdomain for the per-domain exit list.
    /// </summary>
    internal static unsafe void RegisterAppDomainExit()
    {
        _atexit_m_appdomain((delegate*<void>)(&aeh));
    }

    /// <summary>
    /// Calls aec only when aed() reports false, then returns a fresh aed() result. Once aed() is
    /// true, later calls go straight to the check and skip aec.
    /// </summary>
    [DebuggerStepThrough]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool EnsureAtExitReady()
    {
        if (!aed())
        {
            aec();
        }

        return aed();
    }

    /// <summary>
    /// Allocates 128 bytes of unmanaged memory for a managed exit list of 32 four-byte entries;
    /// begin and end start equal, which means empty. Returns 1 on success. When EnsureAtExitReady
    /// reports false it returns 0 and leaves the list fields as they were. AllocHGlobal throws
    /// OutOfMemoryException if the memory cannot be obtained.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe int _initatexit_m()
    {
        int result = 0;
        if (EnsureAtExitReady())
        {
            IntPtr intPtr = Marshal.AllocHGlobal(128);
            __onexitbegin_m = (delegate*<void>*)intPtr.ToPointer();
            __onexitend_m = __onexitbegin_m;
            __exit_list_size_m = 32u;
            result = 1;
        }

        return result;
    }

    /// <summary>
    /// Same setup for the per-domain list. It returns 1 whether or not EnsureAtExitReady succeeded;
    /// when that check fails, the three per-domain fields stay as they were.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe int _initatexit_app_domain()
    {
        if (EnsureAtExitReady())
        {
            IntPtr intPtr = Marshal.AllocHGlobal(128);
            __onexitbegin_app_domain = (delegate*<void>*)intPtr.ToPointer();
            __onexitend_app_domain = __onexitbegin_app_domain;
            __exit_list_size_app_domain = 32u;
        }

        return 1;
    }

    /// <summary>
    /// Zeroes the handle word first, so aep starts from an empty root.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe void GcRootConstruct(GcRoot* root, object value)
    {
        *(int*)root = 0;
        aep(root, value);
    }

    /// <summary>
    /// Reads the handle word as unsigned. Zero means no handle and gives null; otherwise the
    /// handle's target is returned cast to ValueType, and that cast throws if the target is not a
    /// boxed value.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe ValueType GcRootGetValue(GcRoot* root)
    {
        uint handle = (uint)*(int*)root;
        if (handle != 0)
        {
            IntPtr value = new IntPtr(handle);
            return (ValueType)GCHandle.FromIntPtr(value).Target;
        }

        return null;
    }

    /// <summary>
    /// ThisModule is a type in this module, so its ModuleHandle names the module whose tokens
    /// ResolveMethodPointer resolves.
    /// </summary>
    [DebuggerStepThrough]
    internal static ModuleHandle GetThisModuleHandle()
    {
        return typeof(ThisModule).Module.ModuleHandle;
    }

    /// <summary>
    /// The incoming pointer value is treated as a metadata method token, not an address. The token
    /// is resolved in this module, and the native entry point from GetFunctionPointer is returned
    /// as a function pointer.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe delegate*<void*> ResolveMethodPointer(delegate*<void*> methodToken)
    {
        IntPtr functionPointer;
        ModuleHandle moduleHandle = GetThisModuleHandle();
        RuntimeMethodHandle methodHandle = moduleHandle.ResolveMethodHandle((int)methodToken);
        functionPointer = methodHandle.GetFunctionPointer();
        return (delegate*<void*>)functionPointer.ToPointer();
    }

    /// <summary>
    /// The error message string sits at byte offset 12 of the runtime_error object; its C string is
    /// returned.
    /// </summary>
    internal static unsafe sbyte* RuntimeErrorWhat(std.runtime_error* pThis)
    {
        return StringCStr((std.String*)((byte*)pThis + 12));
    }

    /// <summary>
    /// Releases the vector's handles and buffer, then frees the vector object itself only when bit
    /// 0 of flags is set. With flags 0 the caller keeps the object's storage.
    /// </summary>
    internal static unsafe void* HandleVectorDeletingDestructor(std.HandleVector* pThis, uint flags)
    {
        HandleVectorTidy(pThis);
        if ((flags & 1u) != 0)
        {
            delete(pThis);
        }

        return pThis;
    }

    /// <summary>
    /// A HandleVector uses three words: buffer start at offset 4, end of used elements at offset 8,
    /// end of storage at offset 12. All three zero means an empty vector with no buffer.
    /// </summary>
    internal static unsafe std.HandleVector* HandleVectorConstruct(std.HandleVector* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        return pThis;
    }

    internal static unsafe void HandleVectorDestroy(std.HandleVector* pThis)
    {
        HandleVectorTidy(pThis);
    }

    /// <summary>
    /// Builds an iterator whose word 0 names the owning vector and word 4 points at the first
    /// element. A start pointer above last is reported as invalid, but the iterator is still filled
    /// in.
    /// </summary>
    internal static unsafe std.HandleIterator* HandleVectorBegin(std.HandleVector* pThis, std.HandleIterator* retval)
    {
        IntPtrHandle* first = (IntPtrHandle*)*(int*)((byte*)pThis + 4);
        *(int*)retval = 0;
        if ((uint)first > *(uint*)((byte*)pThis + 8))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)first;
        return retval;
    }

    /// <summary>
    /// End iterator: same layout as HandleVectorBegin, pointing at last, the slot just past the
    /// used elements.
    /// </summary>
    internal static unsafe std.HandleIterator* HandleVectorEnd(std.HandleVector* pThis, std.HandleIterator* retval)
    {
        IntPtrHandle* last = (IntPtrHandle*)*(int*)((byte*)pThis + 8);
        *(int*)retval = 0;
        if (*(uint*)((byte*)pThis + 4) > (uint)last)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)last;
        return retval;
    }

    /// <summary>
    /// Both iterators must carry the same nonzero container word; otherwise the mismatch is
    /// reported before the element pointers are compared.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HandleIteratorNotEqual(std.HandleConstIterator* left, std.HandleConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) != *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Boxes value and allocates a normal GCHandle to hold it. The element is a single 32-bit word
    /// holding that handle's value.
    /// </summary>
    internal static unsafe IntPtrHandle* HandleRefConstruct(IntPtrHandle* pThis, nint value)
    {
        IntPtr intPtr = (IntPtr)GCHandle.Alloc(value);
        *(int*)pThis = (int)intPtr.ToPointer();
        return pThis;
    }

    /// <summary>
    /// Copy construction gives the new element its own handle on the same target, so freeing one
    /// element's handle leaves the other usable.
    /// </summary>
    [SpecialName]
    internal static unsafe IntPtrHandle* HandleRefConstruct(IntPtrHandle* to, IntPtrHandle* from)
    {
        IntPtr target = new IntPtr(*(int*)from);
        IntPtr intPtr = (IntPtr)GCHandle.Alloc(((GCHandle)target).Target);
        *(int*)to = (int)intPtr.ToPointer();
        return to;
    }

    /// <summary>
    /// Frees the element's handle and zeroes its word.
    /// </summary>
    [DebuggerStepThrough]
    internal static unsafe void HandleRefDestroy(IntPtrHandle* pThis)
    {
        IntPtr value = new IntPtr(*(int*)pThis);
        ((GCHandle)value).Free();
        *(int*)pThis = 0;
    }

    /// <summary>
    /// Unboxes the stored nint. This throws NullReferenceException if the target is null and
    /// InvalidCastException if the target is some other type.
    /// </summary>
    internal static unsafe nint HandleRefGet(IntPtrHandle* pThis)
    {
        IntPtr value = new IntPtr(*(int*)pThis);
        return (nint)((GCHandle)value).Target;
    }

    /// <summary>
    /// Counts 4-byte slots between the buffer start and the end of storage. A zero start gives 0
    /// without reading the other words. Example: start 1000 and storage end 1016 give 4.
    /// </summary>
    internal static unsafe uint HandleVectorCapacity(std.HandleVector* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 12);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 4;
        }

        return (uint)result;
    }

    /// <summary>
    /// Counts used 4-byte slots between the buffer start and last. Example: start 1000 and last
    /// 1008 give 2.
    /// </summary>
    internal static unsafe uint HandleVectorSize(std.HandleVector* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 8);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 4;
        }

        return (uint)result;
    }

    /// <summary>
    /// Resets the vector to empty, then allocates room for _Capacity handles. A capacity of 0
    /// returns false without allocating. Above 1073741823 a length error is raised; that is the
    /// largest count whose byte size at 4 bytes each fits in 32 bits. Example: capacity 3 at buffer
    /// 2000 sets start and last to 2000 and the storage end to 2012.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HandleVectorBuy(std.HandleVector* _Buf, uint _Capacity)
    {
        *(int*)((byte*)_Buf + 4) = 0;
        *(int*)((byte*)_Buf + 8) = 0;
        *(int*)((byte*)_Buf + 12) = 0;
        if (_Capacity == 0)
        {
            return false;
        }

        if (1073741823 < _Capacity)
        {
            HandleVectorLengthError();
        }

        IntPtrHandle* buffer = HandleAllocatorAllocate((std.HandleAllocator*)_Buf, _Capacity);
        *(int*)((byte*)_Buf + 4) = (int)buffer;
        *(int*)((byte*)_Buf + 8) = (int)buffer;
        *(int*)((byte*)_Buf + 12) = (int)_Capacity * 4 + (int)buffer;
        return true;
    }

    /// <summary>
    /// Frees the GCHandle in each used slot from start up to last and zeroes each slot, then
    /// deletes the buffer. Slots between last and the storage end are not read. The three words are
    /// zeroed even when there was no buffer, so the vector is left valid and empty.
    /// </summary>
    internal static unsafe void HandleVectorTidy(std.HandleVector* pThis)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            IntPtrHandle* current = (IntPtrHandle*)first;
            IntPtrHandle* last = (IntPtrHandle*)*(int*)((byte*)pThis + 8);
            if (current != last)
            {
                do
                {
                    IntPtr intPtr = new IntPtr(*(int*)current);
                    ((GCHandle)intPtr).Free();
                    *(int*)current = 0;
                    // Slots are 4 bytes wide, one handle value each.
                    current = (IntPtrHandle*)((byte*)current + 4);
                }
                while (current != last);
            }

            delete((void*)*(int*)((byte*)pThis + 4));
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// The allocators here carry no state, so rebinding or copying one just hands back the target.
    /// </summary>
    internal static unsafe std.bx* HandleAllocatorRebind(std.bx* pThis, std.HandleAllocator* __formal)
    {
        return pThis;
    }

    internal static unsafe std.HandleAllocator* HandleAllocatorConstruct(std.HandleAllocator* pThis)
    {
        return pThis;
    }

    [SpecialName]
    internal static unsafe std.HandleAllocator* HandleAllocatorConstruct(std.HandleAllocator* to, std.HandleAllocator* from)
    {
        return to;
    }

    /// <summary>
    /// Same container check as HandleIteratorNotEqual, returning whether both iterators point at
    /// the same slot.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HandleIteratorEquals(std.HandleConstIterator* left, std.HandleConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) == *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Accepts _Ptr only if the container is non-null and _Ptr lies between its start and last
    /// words, both ends included, so a one-past-the-end iterator is allowed. Out-of-range input is
    /// reported, and the iterator is filled in anyway.
    /// </summary>
    internal static unsafe std.HandleIterator* MakeHandleIterator(std.HandleIterator* retval, IntPtrHandle* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// The same limit that HandleVectorBuy enforces.
    /// </summary>
    internal static unsafe uint HandleVectorMaxSize(std.HandleVector* pThis)
    {
        return 1073741823u;
    }

    /// <summary>
    /// Frees handles in [_First, _Last) and zeroes each slot without touching the buffer or the
    /// vector's words. The caller has to move last itself to match.
    /// </summary>
    internal static unsafe void HandleVectorDestroyRange(std.HandleVector* pThis, IntPtrHandle* _First, IntPtrHandle* _Last)
    {
        IntPtrHandle* current = _First;
        if (_First != _Last)
        {
            do
            {
                IntPtr intPtr = new IntPtr(*(int*)current);
                ((GCHandle)intPtr).Free();
                *(int*)current = 0;
                current = (IntPtrHandle*)((byte*)current + 4);
            }
            while (current != _Last);
        }
    }

    /// <summary>
    /// The count argument is ignored; delete frees the whole block.
    /// </summary>
    internal static unsafe void HandleAllocatorDeallocate(std.HandleAllocator* pThis, IntPtrHandle* _Ptr, uint __formal)
    {
        delete(_Ptr);
    }

    /// <summary>
    /// Const version of MakeHandleIterator, with the same inclusive range check.
    /// </summary>
    internal static unsafe std.HandleConstIterator* MakeHandleConstIterator(std.HandleConstIterator* retval, IntPtrHandle* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// Distance in elements: the byte difference divided by 4. Example: left at 1012 and right at
    /// 1000 give 3.
    /// </summary>
    internal static unsafe int HandleIteratorDifference(std.HandleIterator* left, std.HandleConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 4;
    }

    /// <summary>
    /// Clears the container word, leaving the iterator tied to no container.
    /// </summary>
    internal static unsafe std.HandleIteratorBase* HandleIteratorBaseInit(std.HandleIteratorBase* pThis)
    {
        *(int*)pThis = 0;
        return pThis;
    }

    internal static unsafe uint HandleAllocatorMaxSize(std.HandleAllocator* pThis)
    {
        return 1073741823u;
    }

    /// <summary>
    /// Const version of HandleIteratorDifference, with the same container check and division by 4.
    /// </summary>
    internal static unsafe int HandleConstIteratorDifference(std.HandleConstIterator* left, std.HandleConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 4;
    }

    /// <summary>
    /// Same loop as HandleVectorDestroyRange; the allocator argument is not read.
    /// </summary>
    internal static unsafe void DestroyHandleRange(IntPtrHandle* _First, IntPtrHandle* _Last, std.HandleAllocator* _Al)
    {
        IntPtrHandle* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                IntPtr value = new IntPtr(*(int*)ptr);
                ((GCHandle)value).Free();
                *(int*)ptr = 0;
                ptr = (IntPtrHandle*)((byte*)ptr + 4);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Forwards to FillHandles.
    /// </summary>
    internal static unsafe void FillHandleRange(IntPtrHandle* _First, IntPtrHandle* _Last, IntPtrHandle* _Val)
    {
        FillHandles(_First, _Last, _Val);
    }

    /// <summary>
    /// Reads the element pointer held in the first word of the iterator storage.
    /// </summary>
    internal static unsafe IntPtrHandle* UncheckedHandlePointer(IntPtrHandle** _It)
    {
        return (IntPtrHandle*)*(int*)_It;
    }

    /// <summary>
    /// The tag helpers only pick an overload by their type. They return the given buffer or a
    /// default value and read none of their arguments.
    /// </summary>
    internal static unsafe std.random_access_iterator_tag* HandleIteratorCategory(std.random_access_iterator_tag* retval, IntPtrHandle** param, IntPtrHandle** param0)
    {
        return retval;
    }

    internal static unsafe std._Nonscalar_ptr_iterator_tag HandlePointerTag(IntPtrHandle** param, IntPtrHandle** param0)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Tag-dispatched form of DestroyHandleRange with the same freeing loop.
    /// </summary>
    internal static unsafe void DestroyHandleRange(IntPtrHandle* _First, IntPtrHandle* _Last, std.HandleAllocator* _Al, std._Nonscalar_ptr_iterator_tag param)
    {
        if (_First != _Last)
        {
            do
            {
                IntPtr value = new IntPtr(*(int*)_First);
                ((GCHandle)value).Free();
                *(int*)_First = 0;
                _First = (IntPtrHandle*)((byte*)_First + 4);
            }
            while (_First != _Last);
        }
    }

    /// <summary>
    /// Gives each slot in [_First, _Last) the target of _Val by changing the slot's existing
    /// handle. No handle is allocated, so each slot must already hold a live handle. The source
    /// target is read again on each pass.
    /// </summary>
    internal static unsafe void FillHandles(IntPtrHandle* _First, IntPtrHandle* _Last, IntPtrHandle* _Val)
    {
        if (_First != _Last)
        {
            IntPtr destinationHandle;
            IntPtr value;
            do
            {
                IntPtr sourceHandle = new IntPtr(*(int*)_Val);
                GCHandle source = (GCHandle)sourceHandle;
                value = (IntPtr)source.Target;
                destinationHandle = new IntPtr(*(int*)_First);
                GCHandle destination = (GCHandle)destinationHandle;
                destination.Target = value;
                _First = (IntPtrHandle*)((byte*)_First + 4);
            }
            while (_First != _Last);
        }
    }

    internal static unsafe std._Undefined_move_tag HandleMoveTag(IntPtrHandle** __formal)
    {
        return default(std._Undefined_move_tag);
    }

    /// <summary>
    /// Constructs a copy of _Val into raw slot _Ptr by allocating a new handle on the same target;
    /// a null slot is skipped. The cleanup in finally calls the two-argument delete, whose body is
    /// empty, so on failure nothing is freed and the exception continues outward.
    /// </summary>
    internal static unsafe void HandleAllocatorConstructElement(std.HandleAllocator* pThis, IntPtrHandle* _Ptr, IntPtrHandle* _Val)
    {
        IntPtrHandle* ptr = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                IntPtr sourceHandle = new IntPtr(*(int*)_Val);
                IntPtr newHandle = (IntPtr)GCHandle.Alloc(((GCHandle)sourceHandle).Target);
                *(int*)_Ptr = (int)newHandle.ToPointer();
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr, ptr);
            }
        }
    }

    /// <summary>
    /// Frees the slot's handle and zeroes it. The slot's storage stays part of the vector buffer.
    /// </summary>
    internal static unsafe void HandleAllocatorDestroyElement(std.HandleAllocator* __formal, IntPtrHandle* _Ptr)
    {
        IntPtr value = new IntPtr(*(int*)_Ptr);
        ((GCHandle)value).Free();
        *(int*)_Ptr = 0;
    }

    /// <summary>
    /// Copies only the target value. _Dest keeps its own handle, so both slots stay independently
    /// freeable. Returns _Dest.
    /// </summary>
    internal static unsafe IntPtrHandle* AssignHandle(IntPtrHandle* _Dest, IntPtrHandle* _Source)
    {
        IntPtr sourceHandle = new IntPtr(*(int*)_Source);
        nint value = (nint)((GCHandle)sourceHandle).Target;
        IntPtr destinationHandle = new IntPtr(*(int*)_Dest);
        GCHandle handle = (GCHandle)destinationHandle;
        handle.Target = value;
        return _Dest;
    }

    internal static unsafe IntPtrHandle* UncheckedHandlePointer(IntPtrHandle** _It, std._Unchanged_checked_iterator_base_type_tag param)
    {
        return (IntPtrHandle*)*(int*)_It;
    }

    /// <summary>
    /// Assigns targets front to back from [_First, _Last) into the existing handles starting at
    /// _Dest, and returns the slot after the last one written. Example: three source slots with
    /// _Dest at 3000 return 3012. The tag parameters only select this overload.
    /// </summary>
    internal static unsafe IntPtrHandle* CopyHandles(IntPtrHandle* _First, IntPtrHandle* _Last, IntPtrHandle* _Dest, std.forward_iterator_tag param, std._Nonscalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        if (_First != _Last)
        {
            do
            {
                IntPtr sourceHandle = new IntPtr(*(int*)_First);
                IntPtr value = (IntPtr)((GCHandle)sourceHandle).Target;
                IntPtr destinationHandle = new IntPtr(*(int*)_Dest);
                GCHandle destination = (GCHandle)destinationHandle;
                destination.Target = value;
                _Dest = (IntPtrHandle*)((byte*)_Dest + 4);
                _First = (IntPtrHandle*)((byte*)_First + 4);
            }
            while (_First != _Last);
        }

        return _Dest;
    }

    /// <summary>
    /// Same as HandleAllocatorConstructElement without the allocator argument: a fresh handle on
    /// _Val's target goes into a non-null slot.
    /// </summary>
    internal static unsafe void ConstructHandle(IntPtrHandle* _Ptr, IntPtrHandle* _Val)
    {
        IntPtrHandle* ptr = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                IntPtr sourceHandle = new IntPtr(*(int*)_Val);
                IntPtr newHandle = (IntPtr)GCHandle.Alloc(((GCHandle)sourceHandle).Target);
                *(int*)_Ptr = (int)newHandle.ToPointer();
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr, ptr);
            }
        }
    }

    /// <summary>
    /// Frees the slot's handle and zeroes the slot.
    /// </summary>
    internal static unsafe void DestroyHandle(IntPtrHandle* _Ptr)
    {
        IntPtr value = new IntPtr(*(int*)_Ptr);
        ((GCHandle)value).Free();
        *(int*)_Ptr = 0;
    }

    /// <summary>
    /// Frees the element's handle, then frees the element's own storage only when bit 0 of flags is
    /// set.
    /// </summary>
    internal static unsafe void* HandleRefDeletingDestructor(IntPtrHandle* _Ptr, uint flags)
    {
        IntPtr value = new IntPtr(*(int*)_Ptr);
        ((GCHandle)value).Free();
        *(int*)_Ptr = 0;
        if ((flags & 1u) != 0)
        {
            delete(_Ptr);
        }

        return _Ptr;
    }

    /// <summary>
    /// Works from the back: both _Last and _Dest step down one slot before each copy, and the final
    /// _Dest, the start of the written range, is returned. Going backward lets the destination
    /// overlap the source when it starts later in memory.
    /// </summary>
    internal static unsafe IntPtrHandle* CopyHandlesBackward(IntPtrHandle* _First, IntPtrHandle* _Last, IntPtrHandle* _Dest, std.forward_iterator_tag param, std._Nonscalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        if (_First != _Last)
        {
            do
            {
                _Last = (IntPtrHandle*)((byte*)_Last - 4);
                _Dest = (IntPtrHandle*)((byte*)_Dest - 4);
                IntPtr sourceHandle = new IntPtr(*(int*)_Last);
                IntPtr value = (IntPtr)((GCHandle)sourceHandle).Target;
                IntPtr destinationHandle = new IntPtr(*(int*)_Dest);
                GCHandle destination = (GCHandle)destinationHandle;
                destination.Target = value;
            }
            while (_Last != _First);
        }

        return _Dest;
    }

    /// <summary>
    /// Placement delete counterpart with an empty body. The try/finally cleanup paths that call it
    /// leave the slot and its memory in place.
    /// </summary>
    internal static unsafe void delete(void* _Object_0, void* _Object_1)
    {
    }

    /// <summary>
    /// Placement new: returns the given storage without allocating, and ignores the size.
    /// </summary>
    internal static unsafe void* @new(uint __formal, void* _Where)
    {
        return _Where;
    }

    /// <summary>
    /// Clears the container word of a generic iterator base.
    /// </summary>
    internal static unsafe std._Iterator_base* IteratorBaseInit(std._Iterator_base* pThis)
    {
        *(int*)pThis = 0;
        return pThis;
    }

    /// <summary>
    /// The message string sits at byte offset 12 of the logic_error object, as in RuntimeErrorWhat.
    /// </summary>
    internal static unsafe sbyte* LogicErrorWhat(std.logic_error* pThis)
    {
        return StringCStr((std.String*)((byte*)pThis + 12));
    }

    internal static unsafe WriterInterface* CreateHtmlWriter(DoxFactory* pThis, std.OutputStream* stream)
    {
        // 20 bytes is the size of the writer object. If construction throws, constructed stays false
        // and the raw block is deleted.
        HtmlWriter* ptr = (HtmlWriter*)@new(20u);
        bool constructed = false;
        HtmlWriter* result;
        try
        {
            if (ptr != null)
            {
                // HtmlWriterConstruct builds the writer inside the new block. If the allocation failed,
                // the result is null.
                result = HtmlWriterConstruct(ptr, stream);
            }
            else
            {
                result = null;
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr);
            }
        }

        return (WriterInterface*)result;
    }

    internal static unsafe ReaderInterface* CreateRtfReader(DoxFactory* pThis, std.InputStream* stream, WriterInterface* writer)
    {
        RtfReader* ptr = (RtfReader*)@new(32u);
        bool constructed = false;
        RtfReader* result;
        try
        {
            if (ptr != null)
            {
                result = RtfReaderConstruct(ptr, stream, writer);
            }
            else
            {
                result = null;
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr);
            }
        }

        return (ReaderInterface*)result;
    }

    /// <summary>
    /// An HtmlCharacterMap is two words: an owned std.String pointer at offset 0 and a second heap
    /// block at offset 4. The string is destroyed and freed only when it is non-null; the second
    /// block goes to delete in every case.
    /// </summary>
    internal static unsafe void HtmlCharacterMapDestroy(HtmlCharacterMap* pThis)
    {
        std.String* ptr = (std.String*)*(int*)pThis;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }

        delete((void*)*(int*)((byte*)pThis + 4));
    }

    /// <summary>
    /// Runs the string's destructor, and frees its storage only when bit 0 of flags is set.
    /// </summary>
    internal static unsafe void* StringDeletingDestructor(std.String* pThis, uint flags)
    {
        StringDestroy(pThis);
        if ((flags & 1u) != 0)
        {
            delete(pThis);
        }

        return pThis;
    }

    /// <summary>
    /// Compares the map's string, found through the first word, with right using StringEquals.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HtmlCharacterMapEquals(HtmlCharacterMap* left, std.String* right)
    {
        return StringEquals((std.String*)*(int*)left, right);
    }

    /// <summary>
    /// Orders the map's string against right through StringComparePrimary.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool HtmlCharacterMapCompare(HtmlCharacterMap* left, std.String* right)
    {
        return StringComparePrimary((std.String*)*(int*)left, right);
    }

    /// <summary>
    /// HtmlCharacterMaps uses the same three-word layout as CharacterMapVector, which is why the
    /// copy constructor below can cast one to the other.
    /// </summary>
    internal static unsafe HtmlCharacterMaps* HtmlCharacterMapsConstruct(HtmlCharacterMaps* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        return pThis;
    }

    /// <summary>
    /// Empty vector: no buffer, no used elements, no storage.
    /// </summary>
    internal static unsafe std.CharacterMapVector* CharacterMapVectorConstruct(std.CharacterMapVector* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        return pThis;
    }

    /// <summary>
    /// Releases both owned parts of each 8-byte map element, deletes the buffer, then zeroes the
    /// three words so the vector is empty.
    /// </summary>
    internal static unsafe void CharacterMapVectorDestroy(std.CharacterMapVector* pThis)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            CharacterMapVectorDestroyRange(pThis, (HtmlCharacterMap*)first, (HtmlCharacterMap*)*(int*)((byte*)pThis + 8));
            delete((void*)*(int*)((byte*)pThis + 4));
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// Counts 8-byte elements between the buffer start and the end of storage. Example: start 1000
    /// and storage end 1040 give 5.
    /// </summary>
    internal static unsafe uint CharacterMapVectorCapacity(std.CharacterMapVector* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 12);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 8;
        }

        return (uint)result;
    }

    /// <summary>
    /// End iterator pointing at last. A start above last is reported, but the iterator is still
    /// filled in.
    /// </summary>
    internal static unsafe std.CharacterMapIterator* CharacterMapVectorEnd(std.CharacterMapVector* pThis, std.CharacterMapIterator* retval)
    {
        HtmlCharacterMap* last = (HtmlCharacterMap*)*(int*)((byte*)pThis + 8);
        *(int*)retval = 0;
        if (*(uint*)((byte*)pThis + 4) > (uint)last)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)last;
        return retval;
    }

    /// <summary>
    /// Counts used 8-byte elements. Example: start 1000 and last 1024 give 3.
    /// </summary>
    internal static unsafe uint CharacterMapVectorSize(std.CharacterMapVector* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 8);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 8;
        }

        return (uint)result;
    }

    /// <summary>
    /// Same as HandleVectorBuy for 8-byte elements. The limit is 536870911, the largest count whose
    /// byte size times 8 fits in 32 bits. Example: capacity 4 at 5000 puts the storage end at 5032.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CharacterMapVectorBuy(std.CharacterMapVector* _Buf, uint _Capacity)
    {
        *(int*)((byte*)_Buf + 4) = 0;
        *(int*)((byte*)_Buf + 8) = 0;
        *(int*)((byte*)_Buf + 12) = 0;
        if (_Capacity == 0)
        {
            return false;
        }

        if (536870911 < _Capacity)
        {
            CharacterMapVectorLengthError();
        }

        HtmlCharacterMap* buffer = CharacterMapAllocatorAllocate((std.CharacterMapAllocator*)_Buf, _Capacity);
        *(int*)((byte*)_Buf + 4) = (int)buffer;
        *(int*)((byte*)_Buf + 8) = (int)buffer;
        *(int*)((byte*)_Buf + 12) = (int)_Capacity * 8 + (int)buffer;
        return true;
    }

    /// <summary>
    /// Same steps as CharacterMapVectorDestroy: element cleanup over the used range, buffer delete,
    /// then all three words zeroed.
    /// </summary>
    internal static unsafe void CharacterMapVectorTidy(std.CharacterMapVector* pThis)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            CharacterMapVectorDestroyRange(pThis, (HtmlCharacterMap*)first, (HtmlCharacterMap*)*(int*)((byte*)pThis + 8));
            delete((void*)*(int*)((byte*)pThis + 4));
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// Allocators here carry no state, so these just return their target.
    /// </summary>
    internal static unsafe std.dd* CharacterMapAllocatorRebind(std.dd* pThis, std.CharacterMapAllocator* __formal)
    {
        return pThis;
    }

    internal static unsafe std.CharacterMapAllocator* CharacterMapAllocatorConstruct(std.CharacterMapAllocator* pThis)
    {
        return pThis;
    }

    [SpecialName]
    internal static unsafe std.CharacterMapAllocator* CharacterMapAllocatorConstruct(std.CharacterMapAllocator* to, std.CharacterMapAllocator* from)
    {
        return to;
    }

    /// <summary>
    /// Begin iterator: word 0 names the vector, word 4 points at the first element. A start above
    /// last is reported first.
    /// </summary>
    internal static unsafe std.CharacterMapIterator* CharacterMapVectorBegin(std.CharacterMapVector* pThis, std.CharacterMapIterator* retval)
    {
        HtmlCharacterMap* first = (HtmlCharacterMap*)*(int*)((byte*)pThis + 4);
        *(int*)retval = 0;
        if ((uint)first > *(uint*)((byte*)pThis + 8))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)first;
        return retval;
    }

    /// <summary>
    /// The same limit that CharacterMapVectorBuy enforces.
    /// </summary>
    internal static unsafe uint CharacterMapVectorMaxSize(std.CharacterMapVector* pThis)
    {
        return 536870911u;
    }

    /// <summary>
    /// Releases both owned parts of each element in [_First, _Last), stepping 8 bytes at a time.
    /// The element storage stays in the buffer.
    /// </summary>
    internal static unsafe void CharacterMapVectorDestroyRange(std.CharacterMapVector* pThis, HtmlCharacterMap* _First, HtmlCharacterMap* _Last)
    {
        HtmlCharacterMap* current = _First;
        if (_First != _Last)
        {
            do
            {
                std.String* ptr = (std.String*)*(int*)current;
                if (ptr != null)
                {
                    StringDestroy(ptr);
                    delete(ptr);
                }

                delete((void*)*(int*)((byte*)current + 4));
                current = (HtmlCharacterMap*)((byte*)current + 8);
            }
            while (current != _Last);
        }
    }

    /// <summary>
    /// The count is ignored; the whole block is freed.
    /// </summary>
    internal static unsafe void CharacterMapAllocatorDeallocate(std.CharacterMapAllocator* pThis, HtmlCharacterMap* _Ptr, uint __formal)
    {
        delete(_Ptr);
    }

    /// <summary>
    /// Accepts _Ptr only inside the container's start-to-last range, both ends included.
    /// Out-of-range input is reported and the iterator is filled in anyway.
    /// </summary>
    internal static unsafe std.CharacterMapIterator* MakeCharacterMapIterator(std.CharacterMapIterator* retval, HtmlCharacterMap* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// Distance in 8-byte elements. Example: left at 1024 and right at 1000 give 3.
    /// </summary>
    internal static unsafe int CharacterMapIteratorDifference(std.CharacterMapIterator* left, std.CharacterMapConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 8;
    }

    internal static unsafe uint CharacterMapAllocatorMaxSize(std.CharacterMapAllocator* pThis)
    {
        return 536870911u;
    }

    /// <summary>
    /// Const version with the same inclusive range check.
    /// </summary>
    internal static unsafe std.CharacterMapConstIterator* MakeCharacterMapConstIterator(std.CharacterMapConstIterator* retval, HtmlCharacterMap* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// Const version of the 8-byte element distance.
    /// </summary>
    internal static unsafe int CharacterMapConstIteratorDifference(std.CharacterMapConstIterator* left, std.CharacterMapConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 8;
    }

    /// <summary>
    /// Clears the container word.
    /// </summary>
    internal static unsafe std.CharacterMapIteratorBase* CharacterMapIteratorBaseInit(std.CharacterMapIteratorBase* pThis)
    {
        *(int*)pThis = 0;
        return pThis;
    }

    /// <summary>
    /// Same per-element release as CharacterMapVectorDestroyRange; the allocator argument is not
    /// read.
    /// </summary>
    internal static unsafe void DestroyCharacterMapRange(HtmlCharacterMap* _First, HtmlCharacterMap* _Last, std.CharacterMapAllocator* _Al)
    {
        HtmlCharacterMap* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                std.String* ptr2 = (std.String*)*(int*)ptr;
                if (ptr2 != null)
                {
                    StringDestroy(ptr2);
                    delete(ptr2);
                }

                delete((void*)*(int*)((byte*)ptr + 4));
                ptr = (HtmlCharacterMap*)((byte*)ptr + 8);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Tag helper that only selects an overload.
    /// </summary>
    internal static unsafe std._Nonscalar_ptr_iterator_tag CharacterMapPointerTag(HtmlCharacterMap** param, HtmlCharacterMap** param0)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Tag-dispatched form of DestroyCharacterMapRange with the same loop.
    /// </summary>
    internal static unsafe void DestroyCharacterMapRange(HtmlCharacterMap* _First, HtmlCharacterMap* _Last, std.CharacterMapAllocator* _Al, std._Nonscalar_ptr_iterator_tag param)
    {
        if (_First != _Last)
        {
            do
            {
                std.String* ptr = (std.String*)*(int*)_First;
                if (ptr != null)
                {
                    StringDestroy(ptr);
                    delete(ptr);
                }

                delete((void*)*(int*)((byte*)_First + 4));
                _First = (HtmlCharacterMap*)((byte*)_First + 8);
            }
            while (_First != _Last);
        }
    }

    /// <summary>
    /// Reads the element pointer from the first word of the iterator storage.
    /// </summary>
    internal static unsafe HtmlCharacterMap* UncheckedCharacterMapPointer(HtmlCharacterMap** _It)
    {
        return (HtmlCharacterMap*)*(int*)_It;
    }

    internal static unsafe std.random_access_iterator_tag* CharacterMapIteratorCategory(std.random_access_iterator_tag* retval, HtmlCharacterMap** param, HtmlCharacterMap** param0)
    {
        return retval;
    }

    internal static unsafe std._Undefined_move_tag CharacterMapMoveTag(HtmlCharacterMap** __formal)
    {
        return default(std._Undefined_move_tag);
    }

    /// <summary>
    /// Copy-constructs _Val into raw slot _Ptr through HtmlCharacterMapCopyConstruct; a null slot
    /// is skipped. The finally calls the empty two-argument delete, so a failed copy frees nothing
    /// here.
    /// </summary>
    internal static unsafe void CharacterMapAllocatorConstructElement(std.CharacterMapAllocator* pThis, HtmlCharacterMap* _Ptr, HtmlCharacterMap* _Val)
    {
        HtmlCharacterMap* ptr = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                HtmlCharacterMapCopyConstruct(_Ptr, _Val);
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr, ptr);
            }
        }
    }

    /// <summary>
    /// Releases the element's string, if any, and its second block, but not the 8-byte slot itself.
    /// </summary>
    internal static unsafe void CharacterMapAllocatorDestroyElement(std.CharacterMapAllocator* __formal, HtmlCharacterMap* _Ptr)
    {
        std.String* ptr = (std.String*)*(int*)_Ptr;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }

        delete((void*)*(int*)((byte*)_Ptr + 4));
    }

    internal static unsafe HtmlCharacterMap* UncheckedCharacterMapPointer(HtmlCharacterMap** _It, std._Unchanged_checked_iterator_base_type_tag param)
    {
        return (HtmlCharacterMap*)*(int*)_It;
    }

    /// <summary>
    /// Same as CharacterMapAllocatorConstructElement without the allocator argument.
    /// </summary>
    internal static unsafe void ConstructCharacterMap(HtmlCharacterMap* _Ptr, HtmlCharacterMap* _Val)
    {
        HtmlCharacterMap* ptr = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                HtmlCharacterMapCopyConstruct(_Ptr, _Val);
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr, ptr);
            }
        }
    }

    /// <summary>
    /// Same release as CharacterMapAllocatorDestroyElement.
    /// </summary>
    internal static unsafe void DestroyCharacterMap(HtmlCharacterMap* _Ptr)
    {
        std.String* ptr = (std.String*)*(int*)_Ptr;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }

        delete((void*)*(int*)((byte*)_Ptr + 4));
    }

    /// <summary>
    /// Releases both owned parts, then frees the element's own storage only when bit 0 of flags is
    /// set.
    /// </summary>
    internal static unsafe void* CharacterMapDeletingDestructor(HtmlCharacterMap* _Ptr, uint flags)
    {
        std.String* ptr = (std.String*)*(int*)_Ptr;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }

        delete((void*)*(int*)((byte*)_Ptr + 4));
        if ((flags & 1u) != 0)
        {
            delete(_Ptr);
        }

        return _Ptr;
    }

    /// <summary>
    /// Copies the whole element vector through CharacterMapVectorCopyConstruct, relying on the
    /// shared layout.
    /// </summary>
    [SpecialName]
    internal static unsafe HtmlCharacterMaps* HtmlCharacterMapsConstruct(HtmlCharacterMaps* pThis, HtmlCharacterMaps* _Right)
    {
        CharacterMapVectorCopyConstruct((std.CharacterMapVector*)pThis, (std.CharacterMapVector*)_Right);
        return pThis;
    }

    /// <summary>
    /// Returns 0 regardless of the reader's state.
    /// </summary>
    internal static unsafe int HtmlReaderDefaultValue(HtmlReader* pThis)
    {
        return 0;
    }

    /// <summary>
    /// Inline form of CharacterMapVectorTidy, followed by freeing the object itself when bit 0 of
    /// flags is set.
    /// </summary>
    internal static unsafe void* HtmlCharacterMapsDeletingDestructor(HtmlCharacterMaps* pThis, uint flags)
    {
        HtmlCharacterMaps* firstSlot = (HtmlCharacterMaps*)((byte*)pThis + 4);
        uint first = *(uint*)firstSlot;
        if (first != 0)
        {
            CharacterMapVectorDestroyRange((std.CharacterMapVector*)pThis, (HtmlCharacterMap*)first, (HtmlCharacterMap*)*(int*)((byte*)pThis + 8));
            delete((void*)*(int*)firstSlot);
        }

        *(int*)firstSlot = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        if ((flags & 1u) != 0)
        {
            delete(pThis);
        }

        return pThis;
    }

    /// <summary>
    /// Same cleanup as HtmlCharacterMapsDeletingDestructor, without freeing the object.
    /// </summary>
    internal static unsafe void HtmlCharacterMapsDestroy(HtmlCharacterMaps* pThis)
    {
        HtmlCharacterMaps* firstSlot = (HtmlCharacterMaps*)((byte*)pThis + 4);
        uint first = *(uint*)firstSlot;
        if (first != 0)
        {
            CharacterMapVectorDestroyRange((std.CharacterMapVector*)pThis, (HtmlCharacterMap*)first, (HtmlCharacterMap*)*(int*)((byte*)pThis + 8));
            delete((void*)*(int*)firstSlot);
        }

        *(int*)firstSlot = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// When the left iterator's first word is 4294967294, the container check is skipped and only
    /// the position words are compared. Any other value must be nonzero and equal to the right
    /// iterator's first word, or the mismatch is reported.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool StringIteratorNotEqual(std.StringConstIterator* left, std.StringConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num != 4294967294u)
        {
            if (num == 0 || (int)num != *(int*)right)
            {
                _invalid_parameter_noinfo();
            }
        }

        return *(int*)((byte*)left + 4) != *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Zeroes both words, giving an iterator with no container and no position.
    /// </summary>
    internal static unsafe std.StringIterator* StringIteratorInit(std.StringIterator* pThis)
    {
        *(int*)pThis = 0;
        *(int*)((byte*)pThis + 4) = 0;
        return pThis;
    }

    /// <summary>
    /// Checks that both iterators name the same nonzero vector, then compares element pointers.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CharacterMapConstIteratorNotEqual(std.CharacterMapConstIterator* left, std.CharacterMapConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) != *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Const begin iterator with the same start-above-last check as the mutable version.
    /// </summary>
    internal static unsafe std.CharacterMapConstIterator* CharacterMapVectorBegin(std.CharacterMapVector* pThis, std.CharacterMapConstIterator* retval)
    {
        HtmlCharacterMap* first = (HtmlCharacterMap*)*(int*)((byte*)pThis + 4);
        *(int*)retval = 0;
        if ((uint)first > *(uint*)((byte*)pThis + 8))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)first;
        return retval;
    }

    /// <summary>
    /// Const end iterator with the same check.
    /// </summary>
    internal static unsafe std.CharacterMapConstIterator* CharacterMapVectorEnd(std.CharacterMapVector* pThis, std.CharacterMapConstIterator* retval)
    {
        HtmlCharacterMap* last = (HtmlCharacterMap*)*(int*)((byte*)pThis + 8);
        *(int*)retval = 0;
        if (*(uint*)((byte*)pThis + 4) > (uint)last)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)last;
        return retval;
    }

    internal static unsafe std.StringConstIterator* StringConstIteratorInit(std.StringConstIterator* pThis)
    {
        *(int*)pThis = 0;
        *(int*)((byte*)pThis + 4) = 0;
        return pThis;
    }

    /// <summary>
    /// Equality counterpart of StringIteratorNotEqual, with the same 4294967294 exception to the
    /// container check.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool StringIteratorEquals(std.StringConstIterator* left, std.StringConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num != 4294967294u)
        {
            if (num == 0 || (int)num != *(int*)right)
            {
                _invalid_parameter_noinfo();
            }
        }

        return *(int*)((byte*)left + 4) == *(int*)((byte*)right + 4);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CharacterMapConstIteratorEquals(std.CharacterMapConstIterator* left, std.CharacterMapConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) == *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Returns the element pointer held in word 4 of the iterator.
    /// </summary>
    internal static unsafe HtmlCharacterMap* CharacterMapIteratorPointer(std.CharacterMapIterator* _It)
    {
        return (HtmlCharacterMap*)*(int*)((byte*)_It + 4);
    }

    /// <summary>
    /// Linear search that compares each element's string with _Val through StringEquals. It returns
    /// the first match, or _Last when there is none; an empty range returns _First unchanged.
    /// </summary>
    internal static unsafe HtmlCharacterMap* FindCharacterMap(HtmlCharacterMap* _First, HtmlCharacterMap* _Last, std.String* _Val)
    {
        if (_First != _Last)
        {
            while (!StringEquals((std.String*)*(int*)_First, _Val))
            {
                _First = (HtmlCharacterMap*)((byte*)_First + 8);
                if (_First == _Last)
                {
                    break;
                }
            }
        }

        return _First;
    }

    /// <summary>
    /// Sets only the position word; the container word of _Dest keeps its value.
    /// </summary>
    internal static unsafe void SetCharacterMapIterator(std.CharacterMapIterator* _Dest, HtmlCharacterMap** _Src)
    {
        *(int*)((byte*)_Dest + 4) = *(int*)_Src;
    }

    /// <summary>
    /// Also sets only the position word.
    /// </summary>
    internal static unsafe void CharacterMapIteratorSetBase(std.CharacterMapIterator* pThis, HtmlCharacterMap* _Base)
    {
        *(int*)((byte*)pThis + 4) = (int)_Base;
    }

    internal static unsafe HtmlCharacterMap* CheckedCharacterMapPointer(std.CharacterMapIterator* _It, std._Different_checked_iterator_base_type_tag param)
    {
        return (HtmlCharacterMap*)*(int*)((byte*)_It + 4);
    }

    internal static unsafe HtmlCharacterMap* CharacterMapConstIteratorPointer(std.CharacterMapConstIterator* _It)
    {
        return (HtmlCharacterMap*)*(int*)((byte*)_It + 4);
    }

    internal static unsafe std._Nonscalar_ptr_iterator_tag CharacterMapConstPointerTag(std.CharacterMapConstIterator* param, HtmlCharacterMap** param0)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal static unsafe HtmlCharacterMap* CharacterMapIteratorBase(std.CharacterMapIterator* pThis)
    {
        return (HtmlCharacterMap*)*(int*)((byte*)pThis + 4);
    }

    internal static unsafe HtmlCharacterMap* CheckedCharacterMapConstPointer(std.CharacterMapConstIterator* _It, std._Different_checked_iterator_base_type_tag param)
    {
        return (HtmlCharacterMap*)*(int*)((byte*)_It + 4);
    }

    internal static unsafe HtmlCharacterMap* CharacterMapConstIteratorBase(std.CharacterMapConstIterator* pThis)
    {
        return (HtmlCharacterMap*)*(int*)((byte*)pThis + 4);
    }

    /// <summary>
    /// Reads the status byte at offset 4 of the output stream sentry; any nonzero value counts as
    /// ok.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool SentryIsOk(std.OutputStream.sentry* pThis)
    {
        return ((byte*)pThis)[4] != 0;
    }

    /// <summary>
    /// Zeroes only the first word of the object.
    /// </summary>
    internal static unsafe std.dm* ClearFirstWord(std.dm* pThis)
    {
        *(int*)pThis = 0;
        return pThis;
    }

    /// <summary>
    /// Turns a digit value into an upper-case hex character: 0 to 9 map to '0' to '9' by adding 48,
    /// and 10 and up add 55, so 10 gives 'A' (65) and 15 gives 'F'. There is no range check; 16
    /// gives 'G'.
    /// </summary>
    internal static sbyte HexDigit(int value)
    {
        if (value < 10)
        {
            return (sbyte)(value + 48);
        }

        return (sbyte)(value + 55);
    }

    /// <summary>
    /// An HtmlWriter holds a pointer to its current style at offset 8, a pointer to its previous
    /// style at offset 12, and a flag byte at 16. The first call after the flag is cleared saves
    /// the current style as the previous one. Later calls keep that saved copy and only replace the
    /// current style.
    /// </summary>
    internal static unsafe void HtmlWriterSetStyle(HtmlWriter* pThis, Style* newStyle)
    {
        if (((byte*)pThis)[16] == 0)
        {
            // The flag is 0 only before the first change, so the saved previous style is the one
            // in effect before a run of changes.
            StyleAssign((Style*)*(int*)((byte*)pThis + 12), (Style*)*(int*)((byte*)pThis + 8));
        }

        ((byte*)pThis)[16] = 1;
        StyleAssign((Style*)*(int*)((byte*)pThis + 8), newStyle);
    }

    /// <summary>
    /// Saves the current style as the previous one, puts the current style back to the defaults,
    /// then calls amv.
    /// </summary>
    internal static unsafe void HtmlWriterResetStyle(HtmlWriter* pThis)
    {
        StyleAssign((Style*)*(int*)((byte*)pThis + 12), (Style*)*(int*)((byte*)pThis + 8));
        // The same default values StyleConstruct writes: justification 0, bold, italic and
        // underline off, and the flag at byte 7 on.
        int current = *(int*)((byte*)pThis + 8);
        ((byte*)current)[4] = 0;
        ((byte*)current)[5] = 0;
        ((byte*)current)[6] = 0;
        *(int*)current = 0;
        ((byte*)current)[7] = 1;
        amv(pThis);
    }

    /// <summary>
    /// Resets the previous style to the defaults, leaving the current style as it is, then calls
    /// amv.
    /// </summary>
    internal static unsafe void HtmlWriterClearPreviousStyle(HtmlWriter* pThis)
    {
        int previous = *(int*)((byte*)pThis + 12);
        ((byte*)previous)[4] = 0;
        ((byte*)previous)[5] = 0;
        ((byte*)previous)[6] = 0;
        *(int*)previous = 0;
        ((byte*)previous)[7] = 1;
        amv(pThis);
    }

    /// <summary>
    /// Discards characters up to the brace that closes the current group. The depth starts at 1
    /// because the opening brace has already been read; 123 '{' raises it, 125 '}' lowers it, and
    /// -1 ends the loop early. Example: input ab{c}}x stops after the second '}', leaving x unread.
    /// </summary>
    internal static unsafe void SkipDestination(DestinationHandler* pThis, RtfReader* parent, int commandValue)
    {
        int depth = 1;
        // The parent reader holds its input stream pointer at offset 8.
        RtfReader* streamSlot = (RtfReader*)((byte*)parent + 8);
        int character;
        do
        {
            character = StreamGet((std.InputStream*)*(int*)streamSlot);
            if (character == 123)
            {
                depth++;
            }
            else if (character == 125)
            {
                depth--;
            }
            else if (character == -1)
            {
                break;
            }
        }
        while (depth != 0);
    }

    /// <summary>
    /// Hands the reader to auw; the handler and commandValue are not read.
    /// </summary>
    internal static unsafe void HandleColorTable(ColorTblHandler* pThis, RtfReader* parent, int commandValue)
    {
        auw(parent);
    }

    /// <summary>
    /// Hands the reader to auq; the handler and commandValue are not read.
    /// </summary>
    internal static unsafe void HandleInTable(IntblHandler* pThis, RtfReader* parent, int commandValue)
    {
        auq(parent);
    }

    /// <summary>
    /// Empty command vector using the same three-word layout as the other vectors.
    /// </summary>
    internal static unsafe RtfCommandVector* RtfCommandVectorConstruct(RtfCommandVector* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        return pThis;
    }

    /// <summary>
    /// Releases every element's string and the buffer through CommandVectorTidy.
    /// </summary>
    internal static unsafe void RtfCommandVectorDestroy(RtfCommandVector* pThis)
    {
        CommandVectorTidy((std.CommandVector*)pThis);
    }

    /// <summary>
    /// Only the string at offset 0 is owned; the int at offset 4 needs no release. The element
    /// itself is freed when bit 0 of flags is set.
    /// </summary>
    internal static unsafe void* RtfCommandElementDeletingDestructor(RtfCommandElement* pThis, uint flags)
    {
        std.String* ptr = (std.String*)*(int*)pThis;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }

        if ((flags & 1u) != 0)
        {
            delete(pThis);
        }

        return pThis;
    }

    /// <summary>
    /// Copies the whole command vector through CommandVectorCopyConstruct.
    /// </summary>
    [SpecialName]
    internal static unsafe RtfCommandVector* RtfCommandVectorConstruct(RtfCommandVector* pThis, RtfCommandVector* _Right)
    {
        CommandVectorCopyConstruct((std.CommandVector*)pThis, (std.CommandVector*)_Right);
        return pThis;
    }

    [SpecialName]
    internal static unsafe RtfCommandElement* RtfCommandElementCopyConstruct(RtfCommandElement* pThis, RtfCommandElement* element)
    {
        std.String* ptr = (std.String*)@new(28u);
        bool constructed = false;
        std.String* copy;
        try
        {
            if (ptr != null)
            {
                copy = StringConstruct(ptr, (std.String*)*(int*)element);
            }
            else
            {
                copy = null;
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr);
            }
        }

        *(int*)pThis = (int)copy;
        *(int*)((byte*)pThis + 4) = *(int*)((byte*)element + 4);
        return pThis;
    }

    /// <summary>
    /// Returns at once on self-assignment. Otherwise it builds the new string copy before touching
    /// the target, so a failed copy leaves pThis as it was.
    /// </summary>
    internal static unsafe RtfCommandElement* RtfCommandElementAssign(RtfCommandElement* pThis, RtfCommandElement* element)
    {
        // Without this check, the target's string would be released and then the freed string read
        // as the source.
        if (element == pThis)
        {
            return pThis;
        }

        std.String* ptr = (std.String*)@new(28u);
        bool constructed = false;
        std.String* copy;
        try
        {
            if (ptr != null)
            {
                copy = StringConstruct(ptr, (std.String*)*(int*)element);
            }
            else
            {
                copy = null;
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr);
            }
        }

        // The target's previous string is released before the copy takes its place.
        RtfCommandElementDestroy(pThis);
        *(int*)pThis = (int)copy;
        *(int*)((byte*)pThis + 4) = *(int*)((byte*)element + 4);
        return pThis;
    }

    /// <summary>
    /// Releases the owned string if there is one; the pointer word is not cleared.
    /// </summary>
    internal static unsafe void RtfCommandElementDestroy(RtfCommandElement* pThis)
    {
        std.String* ptr = (std.String*)*(int*)pThis;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }
    }

    /// <summary>
    /// Orders two elements by their strings through StringCompareSecondary.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool RtfCommandElementCompare(RtfCommandElement* left, RtfCommandElement* right)
    {
        return StringCompareSecondary((std.String*)*(int*)left, (std.String*)*(int*)right);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool RtfCommandElementCompare(RtfCommandElement* left, std.String* right)
    {
        return StringCompareSecondary((std.String*)*(int*)left, right);
    }

    /// <summary>
    /// Equality of two elements by their strings through StringEquals; the int word is not
    /// compared.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool RtfCommandElementEquals(RtfCommandElement* left, RtfCommandElement* right)
    {
        return StringEquals((std.String*)*(int*)left, (std.String*)*(int*)right);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool RtfCommandElementEquals(RtfCommandElement* left, std.String* right)
    {
        return StringEquals((std.String*)*(int*)left, right);
    }

    /// <summary>
    /// Same empty three-word layout as RtfCommandVectorConstruct.
    /// </summary>
    internal static unsafe std.CommandVector* CommandVectorConstruct(std.CommandVector* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        return pThis;
    }

    /// <summary>
    /// Releases every element's string and the buffer.
    /// </summary>
    internal static unsafe void CommandVectorDestroy(std.CommandVector* pThis)
    {
        CommandVectorTidy(pThis);
    }

    /// <summary>
    /// Counts 8-byte command elements in the storage. Example: start 1000 and storage end 1064 give
    /// 8.
    /// </summary>
    internal static unsafe uint CommandVectorCapacity(std.CommandVector* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 12);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 8;
        }

        return (uint)result;
    }

    /// <summary>
    /// Const begin iterator, with the start checked against last.
    /// </summary>
    internal static unsafe std.CommandConstIterator* CommandVectorBegin(std.CommandVector* pThis, std.CommandConstIterator* retval)
    {
        RtfCommandElement* first = (RtfCommandElement*)*(int*)((byte*)pThis + 4);
        *(int*)retval = 0;
        if ((uint)first > *(uint*)((byte*)pThis + 8))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)first;
        return retval;
    }

    /// <summary>
    /// Const end iterator pointing at last.
    /// </summary>
    internal static unsafe std.CommandConstIterator* CommandVectorEnd(std.CommandVector* pThis, std.CommandConstIterator* retval)
    {
        RtfCommandElement* last = (RtfCommandElement*)*(int*)((byte*)pThis + 8);
        *(int*)retval = 0;
        if (*(uint*)((byte*)pThis + 4) > (uint)last)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)last;
        return retval;
    }

    /// <summary>
    /// Counts used 8-byte elements between start and last.
    /// </summary>
    internal static unsafe uint CommandVectorSize(std.CommandVector* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 8);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 8;
        }

        return (uint)result;
    }

    /// <summary>
    /// Resets to empty, returns false for 0, raises a length error above 536870911, then allocates.
    /// Example: capacity 2 at 6000 puts the storage end at 6016.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CommandVectorBuy(std.CommandVector* _Buf, uint _Capacity)
    {
        *(int*)((byte*)_Buf + 4) = 0;
        *(int*)((byte*)_Buf + 8) = 0;
        *(int*)((byte*)_Buf + 12) = 0;
        if (_Capacity == 0)
        {
            return false;
        }

        if (536870911 < _Capacity)
        {
            CommandVectorLengthError();
        }

        RtfCommandElement* buffer = CommandAllocatorAllocate((std.CommandAllocator*)_Buf, _Capacity);
        *(int*)((byte*)_Buf + 4) = (int)buffer;
        *(int*)((byte*)_Buf + 8) = (int)buffer;
        *(int*)((byte*)_Buf + 12) = (int)_Capacity * 8 + (int)buffer;
        return true;
    }

    /// <summary>
    /// Releases each used element's string, deletes the buffer, and zeroes the three words even
    /// when there was no buffer.
    /// </summary>
    internal static unsafe void CommandVectorTidy(std.CommandVector* pThis)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            RtfCommandElement* last = (RtfCommandElement*)*(int*)((byte*)pThis + 8);
            RtfCommandElement* current = (RtfCommandElement*)first;
            if (current != last)
            {
                do
                {
                    std.String* ptr = (std.String*)*(int*)current;
                    if (ptr != null)
                    {
                        StringDestroy(ptr);
                        delete(ptr);
                    }

                    current = (RtfCommandElement*)((byte*)current + 8);
                }
                while (current != last);
            }

            delete((void*)*(int*)((byte*)pThis + 4));
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// Stateless allocator helpers that return their target.
    /// </summary>
    internal static unsafe std.ek* CommandAllocatorRebind(std.ek* pThis, std.CommandAllocator* __formal)
    {
        return pThis;
    }

    internal static unsafe std.CommandAllocator* CommandAllocatorConstruct(std.CommandAllocator* pThis)
    {
        return pThis;
    }

    [SpecialName]
    internal static unsafe std.CommandAllocator* CommandAllocatorConstruct(std.CommandAllocator* to, std.CommandAllocator* from)
    {
        return to;
    }

    /// <summary>
    /// The same limit that CommandVectorBuy enforces.
    /// </summary>
    internal static unsafe uint CommandVectorMaxSize(std.CommandVector* pThis)
    {
        return 536870911u;
    }

    /// <summary>
    /// Releases the strings of elements in [_First, _Last) without freeing the slots or moving
    /// last.
    /// </summary>
    internal static unsafe void CommandVectorDestroyRange(std.CommandVector* pThis, RtfCommandElement* _First, RtfCommandElement* _Last)
    {
        RtfCommandElement* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                std.String* ptr2 = (std.String*)*(int*)ptr;
                if (ptr2 != null)
                {
                    StringDestroy(ptr2);
                    delete(ptr2);
                }

                ptr = (RtfCommandElement*)((byte*)ptr + 8);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// The count is ignored; the whole block is freed.
    /// </summary>
    internal static unsafe void CommandAllocatorDeallocate(std.CommandAllocator* pThis, RtfCommandElement* _Ptr, uint __formal)
    {
        delete(_Ptr);
    }

    /// <summary>
    /// Distance in 8-byte elements, after the container check.
    /// </summary>
    internal static unsafe int CommandIteratorDifference(std.CommandIterator* left, std.CommandConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 8;
    }

    internal static unsafe uint CommandAllocatorMaxSize(std.CommandAllocator* pThis)
    {
        return 536870911u;
    }

    /// <summary>
    /// Const version of the element distance.
    /// </summary>
    internal static unsafe int CommandConstIteratorDifference(std.CommandConstIterator* left, std.CommandConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 8;
    }

    /// <summary>
    /// Same per-element string release; the allocator argument is not read.
    /// </summary>
    internal static unsafe void DestroyCommandRange(RtfCommandElement* _First, RtfCommandElement* _Last, std.CommandAllocator* _Al)
    {
        RtfCommandElement* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                std.String* ptr2 = (std.String*)*(int*)ptr;
                if (ptr2 != null)
                {
                    StringDestroy(ptr2);
                    delete(ptr2);
                }

                ptr = (RtfCommandElement*)((byte*)ptr + 8);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Assigns a fresh copy of _Val's string to each element in [_First, _Last), freeing the string
    /// each element held before.
    /// </summary>
    internal static unsafe void FillCommands(RtfCommandElement* _First, RtfCommandElement* _Last, RtfCommandElement* _Val)
    {
        for (RtfCommandElement* ptr = _First; ptr != _Last; ptr = (RtfCommandElement*)((byte*)ptr + 8))
        {
            RtfCommandElementAssign(ptr, _Val);
        }
    }

    /// <summary>
    /// Assigns elements from the back of [_First, _Last) to the slots ending at _Dest, and returns
    /// the start of the written range. Example: _First 100, _Last 124 (three elements) and _Dest
    /// 200 give result 176 and an offset of 76, so the first assignment copies slot 116 into 192.
    /// </summary>
    internal static unsafe RtfCommandElement* CopyCommandsBackward(RtfCommandElement* _First, RtfCommandElement* _Last, RtfCommandElement* _Dest)
    {
        RtfCommandElement* result = (RtfCommandElement*)((byte*)_Dest - ((byte*)_Last - (byte*)_First) / 8 * 8);
        RtfCommandElement* ptr = _Last;
        if (_First != _Last)
        {
            // Fixed byte offset from each source slot to its destination slot, applied at each
            // step.
            int num = (int)((byte*)_Dest - (byte*)_Last);
            do
            {
                ptr = (RtfCommandElement*)((byte*)ptr - 8);
                RtfCommandElementAssign((RtfCommandElement*)((byte*)ptr + num), ptr);
            }
            while (ptr != _First);
        }

        return result;
    }

    internal static unsafe std._Nonscalar_ptr_iterator_tag CommandPointerTag(RtfCommandElement** param, RtfCommandElement** param0)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal static unsafe void DestroyCommandRange(RtfCommandElement* _First, RtfCommandElement* _Last, std.CommandAllocator* _Al, std._Nonscalar_ptr_iterator_tag param)
    {
        if (_First != _Last)
        {
            do
            {
                std.String* ptr = (std.String*)*(int*)_First;
                if (ptr != null)
                {
                    StringDestroy(ptr);
                    delete(ptr);
                }

                _First = (RtfCommandElement*)((byte*)_First + 8);
            }
            while (_First != _Last);
        }
    }

    internal static unsafe RtfCommandElement* UncheckedCommandPointer(RtfCommandElement** _It)
    {
        return (RtfCommandElement*)*(int*)_It;
    }

    internal static unsafe void FillCommandRange(RtfCommandElement* _First, RtfCommandElement* _Last, RtfCommandElement* _Val)
    {
        if (_First != _Last)
        {
            do
            {
                RtfCommandElementAssign(_First, _Val);
                _First = (RtfCommandElement*)((byte*)_First + 8);
            }
            while (_First != _Last);
        }
    }

    internal static unsafe std.random_access_iterator_tag* CommandIteratorCategory(std.random_access_iterator_tag* retval, RtfCommandElement** param, RtfCommandElement** param0)
    {
        return retval;
    }

    internal static unsafe std._Undefined_move_tag CommandMoveTag(RtfCommandElement** param)
    {
        return default(std._Undefined_move_tag);
    }

    /// <summary>
    /// Same backward copy as CopyCommandsBackward. Elements are assigned, not moved, so the source
    /// keeps its own strings.
    /// </summary>
    internal static unsafe RtfCommandElement* MoveCommandsBackward(RtfCommandElement* _First, RtfCommandElement* _Last, RtfCommandElement* _Dest, std.random_access_iterator_tag param, std._Undefined_move_tag param0, std._Range_checked_iterator_tag param1)
    {
        RtfCommandElement* result = (RtfCommandElement*)((byte*)_Dest - ((byte*)_Last - (byte*)_First) / 8 * 8);
        RtfCommandElement* ptr = _Last;
        if (_First != _Last)
        {
            int num = (int)((byte*)_Dest - (byte*)_Last);
            do
            {
                ptr = (RtfCommandElement*)((byte*)ptr - 8);
                RtfCommandElementAssign((RtfCommandElement*)((byte*)ptr + num), ptr);
            }
            while (ptr != _First);
        }

        return result;
    }

    /// <summary>
    /// Forwards to ConstructCommand.
    /// </summary>
    internal static unsafe void CommandAllocatorConstructElement(std.CommandAllocator* __formal, RtfCommandElement* _Ptr, RtfCommandElement* _Val)
    {
        ConstructCommand(_Ptr, _Val);
    }

    /// <summary>
    /// Releases the element's string, if any, without freeing the slot.
    /// </summary>
    internal static unsafe void CommandAllocatorDestroyElement(std.CommandAllocator* __formal, RtfCommandElement* _Ptr)
    {
        std.String* ptr = (std.String*)*(int*)_Ptr;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }
    }

    internal static unsafe RtfCommandElement* CommandConstIteratorPointer(std.CommandConstIterator* _It)
    {
        return (RtfCommandElement*)*(int*)((byte*)_It + 4);
    }

    internal static unsafe std._Nonscalar_ptr_iterator_tag CommandConstPointerTag(std.CommandConstIterator* param, RtfCommandElement** param0)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal static unsafe RtfCommandElement* UncheckedCommandPointer(RtfCommandElement** _It, std._Unchanged_checked_iterator_base_type_tag param)
    {
        return (RtfCommandElement*)*(int*)_It;
    }

    /// <summary>
    /// Same backward assignment as CopyCommandsBackward, selected by its tag parameters.
    /// </summary>
    internal static unsafe RtfCommandElement* CopyCommandsBackwardChecked(RtfCommandElement* _First, RtfCommandElement* _Last, RtfCommandElement* _Dest, std.random_access_iterator_tag param, std._Nonscalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        RtfCommandElement* result = (RtfCommandElement*)((byte*)_Dest - ((byte*)_Last - (byte*)_First) / 8 * 8);
        RtfCommandElement* ptr = _Last;
        if (_First != _Last)
        {
            int num = (int)((byte*)_Dest - (byte*)_Last);
            do
            {
                ptr = (RtfCommandElement*)((byte*)ptr - 8);
                RtfCommandElementAssign((RtfCommandElement*)((byte*)ptr + num), ptr);
            }
            while (ptr != _First);
        }

        return result;
    }

    /// <summary>
    /// Copy-constructs into raw storage and skips a null _Ptr. Otherwise a 28-byte string is
    /// allocated and copied from _Val. The inner finally frees that block if its construction
    /// throws; the outer finally calls the empty two-argument delete, so the slot itself is never
    /// freed here.
    /// </summary>
    internal static unsafe void ConstructCommand(RtfCommandElement* _Ptr, RtfCommandElement* _Val)
    {
        RtfCommandElement* ptr = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                std.String* ptr2 = (std.String*)@new(28u);
                bool copyConstructed = false;
                std.String* copy;
                try
                {
                    if (ptr2 != null)
                    {
                        copy = StringConstruct(ptr2, (std.String*)*(int*)_Val);
                    }
                    else
                    {
                        copy = null;
                    }

                    copyConstructed = true;
                }
                finally
                {
                    if (!copyConstructed)
                    {
                        delete(ptr2);
                    }
                }

                *(int*)_Ptr = (int)copy;
                *(int*)((byte*)_Ptr + 4) = *(int*)((byte*)_Val + 4);
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr, ptr);
            }
        }
    }

    /// <summary>
    /// Releases the element's string, if any.
    /// </summary>
    internal static unsafe void DestroyCommand(RtfCommandElement* _Ptr)
    {
        std.String* ptr = (std.String*)*(int*)_Ptr;
        if (ptr != null)
        {
            StringDestroy(ptr);
            delete(ptr);
        }
    }

    internal static unsafe RtfCommandElement* CheckedCommandConstPointer(std.CommandConstIterator* _It, std._Different_checked_iterator_base_type_tag param)
    {
        return (RtfCommandElement*)*(int*)((byte*)_It + 4);
    }

    /// <summary>
    /// Steps _Last and _Dest down together and assigns each element, returning _Dest after the last
    /// step, which is the start of the written range.
    /// </summary>
    internal static unsafe RtfCommandElement* CopyCommandsBackwardForward(RtfCommandElement* _First, RtfCommandElement* _Last, RtfCommandElement* _Dest, std.forward_iterator_tag param, std._Nonscalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        if (_First != _Last)
        {
            do
            {
                _Last = (RtfCommandElement*)((byte*)_Last - 8);
                _Dest = (RtfCommandElement*)((byte*)_Dest - 8);
                RtfCommandElementAssign(_Dest, _Last);
            }
            while (_Last != _First);
        }

        return _Dest;
    }

    internal static unsafe RtfCommandElement* CommandConstIteratorBase(std.CommandConstIterator* pThis)
    {
        return (RtfCommandElement*)*(int*)((byte*)pThis + 4);
    }

    /// <summary>
    /// Mutable begin iterator with the same start-above-last check.
    /// </summary>
    internal static unsafe std.CommandIterator* CommandVectorBegin(std.CommandVector* pThis, std.CommandIterator* retval)
    {
        RtfCommandElement* first = (RtfCommandElement*)*(int*)((byte*)pThis + 4);
        *(int*)retval = 0;
        if ((uint)first > *(uint*)((byte*)pThis + 8))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)first;
        return retval;
    }

    /// <summary>
    /// Accepts _Ptr only within the container's start-to-last range, both ends included; otherwise
    /// it reports the problem and fills in the iterator anyway.
    /// </summary>
    internal static unsafe std.CommandIterator* MakeCommandIterator(std.CommandIterator* retval, RtfCommandElement* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// Const version with the same range check.
    /// </summary>
    internal static unsafe std.CommandConstIterator* MakeCommandConstIterator(std.CommandConstIterator* retval, RtfCommandElement* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// Clears the container word.
    /// </summary>
    internal static unsafe std.CommandIteratorBase* CommandIteratorBaseInit(std.CommandIteratorBase* pThis)
    {
        *(int*)pThis = 0;
        return pThis;
    }

    /// <summary>
    /// Mutable end iterator pointing at last.
    /// </summary>
    internal static unsafe std.CommandIterator* CommandVectorEnd(std.CommandVector* pThis, std.CommandIterator* retval)
    {
        RtfCommandElement* last = (RtfCommandElement*)*(int*)((byte*)pThis + 8);
        *(int*)retval = 0;
        if (*(uint*)((byte*)pThis + 4) > (uint)last)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)last;
        return retval;
    }

    /// <summary>
    /// Turns one hex character into its value. Each test adds an offset and casts to byte, so
    /// characters below the range wrap to large values and fail the test.
    /// </summary>
    internal static uint HexValue(sbyte character)
    {
        // Adding 208 and wrapping at 256 is the same as subtracting '0' (48). Example: '7' (55)
        // gives 7, which passes and returns 7.
        byte offset = (byte)(character + 208);
        if (offset <= 9u)
        {
            return (uint)(character - 48);
        }

        // Lower-case letters: 'a' (97) plus 159 wraps to 0, which passes, and 97 minus 87 gives
        // 10. Letters past 'f' pass as well; 'g' gives 16.
        offset = (byte)(character + 159);
        if (offset <= 25u)
        {
            return (uint)(character - 87);
        }

        // Upper-case letters: 'F' (70) plus 191 wraps to 5, which passes, and 70 minus 55 gives
        // 15.
        offset = (byte)(character + 191);
        if (offset <= 25u)
        {
            return (uint)(character - 55);
        }

        // Any other character, including negative sbyte values, gives 0.
        return 0u;
    }

    /// <summary>
    /// Zeroes the four words at offsets 4 to 16 that hold the deque's bookkeeping. StyleDequeBegin
    /// and StyleDequeEnd read the start offset at 12 and the element count at 16.
    /// </summary>
    internal static unsafe RtfStyleStack* RtfStyleStackConstruct(RtfStyleStack* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        *(int*)((byte*)pThis + 16) = 0;
        return pThis;
    }

    /// <summary>
    /// Releases the underlying deque through StyleDequeTidy.
    /// </summary>
    internal static unsafe void StyleStackContainerDestroy(std.StyleStack* pThis)
    {
        StyleDequeTidy((std.StyleDeque*)pThis);
    }

    /// <summary>
    /// Copies the stack by copying its deque, relying on the shared layout.
    /// </summary>
    [SpecialName]
    internal static unsafe RtfStyleStack* RtfStyleStackConstruct(RtfStyleStack* pThis, RtfStyleStack* _Right)
    {
        StyleDequeCopyConstruct((std.StyleDeque*)pThis, (std.StyleDeque*)_Right);
        return pThis;
    }

    [SpecialName]
    internal static unsafe std.StyleStack* StyleStackContainerConstruct(std.StyleStack* pThis, std.StyleStack* _Right)
    {
        StyleDequeCopyConstruct((std.StyleDeque*)pThis, (std.StyleDeque*)_Right);
        return pThis;
    }

    /// <summary>
    /// Releases every command and the buffer, then frees the vector itself when bit 0 of flags is
    /// set.
    /// </summary>
    internal static unsafe void* RtfCommandVectorDeletingDestructor(RtfCommandVector* pThis, uint flags)
    {
        CommandVectorTidy((std.CommandVector*)pThis);
        if ((flags & 1u) != 0)
        {
            delete(pThis);
        }

        return pThis;
    }

    /// <summary>
    /// Releases the deque, then frees the stack itself when bit 0 of flags is set.
    /// </summary>
    internal static unsafe void* RtfStyleStackDeletingDestructor(RtfStyleStack* pThis, uint flags)
    {
        StyleDequeTidy((std.StyleDeque*)pThis);
        if ((flags & 1u) != 0)
        {
            delete(pThis);
        }

        return pThis;
    }

    internal static unsafe void RtfStyleStackDestroy(RtfStyleStack* pThis)
    {
        StyleDequeTidy((std.StyleDeque*)pThis);
    }

    /// <summary>
    /// Returns 0 regardless of the reader's state.
    /// </summary>
    internal static unsafe int RtfReaderDefaultValue(RtfReader* pThis)
    {
        return 0;
    }

    /// <summary>
    /// Same brace-depth skip as SkipDestination, reading from this reader's stream at offset 8. It
    /// starts inside a group, and end of input ends it early.
    /// </summary>
    internal static unsafe void SkipGroup(RtfReader* pThis)
    {
        int depth = 1;
        RtfReader* streamSlot = (RtfReader*)((byte*)pThis + 8);
        int character;
        do
        {
            character = StreamGet((std.InputStream*)*(int*)streamSlot);
            if (character == 123)
            {
                depth++;
            }
            else if (character == 125)
            {
                depth--;
            }
            else if (character == -1)
            {
                break;
            }
        }
        while (depth != 0);
    }

    /// <summary>
    /// Same four-word reset as RtfStyleStackConstruct.
    /// </summary>
    internal static unsafe std.StyleStack* StyleStackContainerConstruct(std.StyleStack* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        *(int*)((byte*)pThis + 16) = 0;
        return pThis;
    }

    /// <summary>
    /// The stack is a thin view over the deque: top is the back element, push appends at the back,
    /// and pop removes the back.
    /// </summary>
    internal static unsafe RtfStyle* StyleStackTop(std.StyleStack* pThis)
    {
        return StyleDequeBack((std.StyleDeque*)pThis);
    }

    internal static unsafe void StyleStackPush(std.StyleStack* pThis, RtfStyle* _Val)
    {
        StyleDequePushBack((std.StyleDeque*)pThis, _Val);
    }

    internal static unsafe void StyleStackPop(std.StyleStack* pThis)
    {
        StyleDequePopBack((std.StyleDeque*)pThis);
    }

    internal static unsafe void StyleDequeDestroy(std.StyleDeque* pThis)
    {
        StyleDequeTidy(pThis);
    }

    /// <summary>
    /// Word 0 of the new iterator is cleared, while the container pointer at offset 4 and the
    /// logical offset at offset 8 are copied.
    /// </summary>
    [SpecialName]
    internal static unsafe std.StyleDequeIterator* StyleDequeIteratorConstruct(std.StyleDequeIterator* to, std.StyleDequeIterator* from)
    {
        *(int*)to = 0;
        *(int*)((byte*)to + 4) = *(int*)((byte*)from + 4);
        *(int*)((byte*)to + 8) = *(int*)((byte*)from + 8);
        return to;
    }

    /// <summary>
    /// Empty deque: start offset 0 and count 0.
    /// </summary>
    internal static unsafe std.StyleDeque* StyleDequeConstruct(std.StyleDeque* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        *(int*)((byte*)pThis + 16) = 0;
        return pThis;
    }

    /// <summary>
    /// The test start &gt; start + size only trips when the sum wraps past uint.MaxValue. The
    /// iterator stores the container at offset 4 and the start offset at offset 8.
    /// </summary>
    internal static unsafe std.StyleDequeIterator* StyleDequeBegin(std.StyleDeque* pThis, std.StyleDequeIterator* retval)
    {
        uint num = *(uint*)((byte*)pThis + 12);
        *(int*)retval = 0;
        if (num > (uint)(*(int*)((byte*)pThis + 16) + (int)num))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)((byte*)retval + 4) = (int)pThis;
        *(uint*)((byte*)retval + 8) = num;
        return retval;
    }

    /// <summary>
    /// Const version of StyleDequeBegin.
    /// </summary>
    internal static unsafe std.StyleDequeConstIterator* StyleDequeBegin(std.StyleDeque* pThis, std.StyleDequeConstIterator* retval)
    {
        uint num = *(uint*)((byte*)pThis + 12);
        *(int*)retval = 0;
        if (num > (uint)(*(int*)((byte*)pThis + 16) + (int)num))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)((byte*)retval + 4) = (int)pThis;
        *(uint*)((byte*)retval + 8) = num;
        return retval;
    }

    /// <summary>
    /// The end offset is start plus size. Example: start 6 with 3 elements gives 9.
    /// </summary>
    internal static unsafe std.StyleDequeConstIterator* StyleDequeEnd(std.StyleDeque* pThis, std.StyleDequeConstIterator* retval)
    {
        uint num = *(uint*)((byte*)pThis + 12);
        uint num2 = (uint)(*(int*)((byte*)pThis + 16) + (int)num);
        *(int*)retval = 0;
        if (num > num2)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)((byte*)retval + 4) = (int)pThis;
        *(uint*)((byte*)retval + 8) = num2;
        return retval;
    }

    /// <summary>
    /// Stateless allocator helpers that return their target.
    /// </summary>
    internal static unsafe std.fd* StyleAllocatorRebind(std.fd* pThis, std.StyleAllocator* __formal)
    {
        return pThis;
    }

    [SpecialName]
    internal static unsafe std.StyleAllocator* StyleAllocatorConstruct(std.StyleAllocator* to, std.StyleAllocator* from)
    {
        return to;
    }

    [SpecialName]
    internal static unsafe std.StyleDequeConstIterator* StyleDequeConstIteratorConstruct(std.StyleDequeConstIterator* to, std.StyleDequeConstIterator* _Right)
    {
        *(int*)to = 0;
        *(int*)((byte*)to + 4) = *(int*)((byte*)_Right + 4);
        *(int*)((byte*)to + 8) = *(int*)((byte*)_Right + 8);
        return to;
    }

    /// <summary>
    /// Clears the container word.
    /// </summary>
    internal static unsafe std.StyleIteratorBase* StyleIteratorBaseInit(std.StyleIteratorBase* pThis)
    {
        *(int*)pThis = 0;
        return pThis;
    }

    /// <summary>
    /// Mutable version of StyleDequeEnd.
    /// </summary>
    internal static unsafe std.StyleDequeIterator* StyleDequeEnd(std.StyleDeque* pThis, std.StyleDequeIterator* retval)
    {
        uint num = *(uint*)((byte*)pThis + 12);
        uint num2 = (uint)(*(int*)((byte*)pThis + 16) + (int)num);
        *(int*)retval = 0;
        if (num > num2)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)((byte*)retval + 4) = (int)pThis;
        *(uint*)((byte*)retval + 8) = num2;
        return retval;
    }

    /// <summary>
    /// A deque is empty exactly when its element count at offset 16 is 0, whatever the start
    /// offset.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool StyleDequeEmpty(std.StyleDeque* pThis)
    {
        return *(int*)((byte*)pThis + 16) == 0;
    }

    internal static unsafe std.ff* StyleMapAllocatorRebind(std.ff* pThis, std.StyleAllocator* __formal)
    {
        return pThis;
    }

    internal static unsafe std.StyleAllocator* StyleAllocatorConstruct(std.StyleAllocator* pThis)
    {
        return pThis;
    }

    /// <summary>
    /// The count is ignored; the whole block is freed.
    /// </summary>
    internal static unsafe void StyleAllocatorDeallocate(std.StyleAllocator* pThis, RtfStyle* _Ptr, uint __formal)
    {
        delete(_Ptr);
    }

    /// <summary>
    /// Copy-constructs _Val into raw storage through RtfStyleCopyConstruct, skipping a null slot.
    /// The finally calls the empty two-argument delete.
    /// </summary>
    internal static unsafe void StyleAllocatorConstructElement(std.StyleAllocator* pThis, RtfStyle* _Ptr, RtfStyle* _Val)
    {
        RtfStyle* ptr = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                RtfStyleCopyConstruct(_Ptr, _Val);
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr, ptr);
            }
        }
    }

    /// <summary>
    /// The count is ignored; the pointer block is freed whole.
    /// </summary>
    internal static unsafe void StyleMapAllocatorDeallocate(std.StyleMapAllocator* pThis, RtfStyle** _Ptr, uint __formal)
    {
        delete(_Ptr);
    }

    /// <summary>
    /// Slots hold plain pointers, so destroying one does nothing.
    /// </summary>
    internal static unsafe void StyleMapAllocatorDestroyElement(std.StyleMapAllocator* pThis, RtfStyle** _Ptr)
    {
    }

    /// <summary>
    /// Accepts _Off only between the deque's start offset and start plus count, both ends included.
    /// Otherwise it reports the problem and fills in the iterator anyway.
    /// </summary>
    internal static unsafe std.StyleDequeIterator* StyleDequeIteratorConstruct(std.StyleDequeIterator* retval, uint _Off, std._Container_base* _Pdeque)
    {
        *(int*)retval = 0;
        if (_Pdeque != null && *(uint*)((byte*)_Pdeque + 12) <= _Off && _Off <= (uint)(*(int*)((byte*)_Pdeque + 16) + (int)*(uint*)((byte*)_Pdeque + 12)))
        {
            *(int*)((byte*)retval + 4) = (int)_Pdeque;
            *(uint*)((byte*)retval + 8) = _Off;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)((byte*)retval + 4) = (int)_Pdeque;
        *(uint*)((byte*)retval + 8) = _Off;
        return retval;
    }

    /// <summary>
    /// Reads the element through the const version; both share one layout.
    /// </summary>
    internal static unsafe RtfStyle* StyleDequeIteratorValue(std.StyleDequeIterator* pThis)
    {
        return StyleDequeConstIteratorValue((std.StyleDequeConstIterator*)pThis);
    }

    /// <summary>
    /// Const version with the same offset range check.
    /// </summary>
    internal static unsafe std.StyleDequeConstIterator* StyleDequeConstIteratorConstruct(std.StyleDequeConstIterator* retval, uint _Off, std._Container_base* _Pdeque)
    {
        *(int*)retval = 0;
        if (_Pdeque != null && *(uint*)((byte*)_Pdeque + 12) <= _Off && _Off <= (uint)(*(int*)((byte*)_Pdeque + 16) + (int)*(uint*)((byte*)_Pdeque + 12)))
        {
            *(int*)((byte*)retval + 4) = (int)_Pdeque;
            *(uint*)((byte*)retval + 8) = _Off;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)((byte*)retval + 4) = (int)_Pdeque;
        *(uint*)((byte*)retval + 8) = _Off;
        return retval;
    }

    /// <summary>
    /// Fixed limit returned for both the deque and its allocator.
    /// </summary>
    internal static unsafe uint StyleDequeMaxSize(std.StyleDeque* pThis)
    {
        return 82595524u;
    }

    internal static unsafe uint StyleAllocatorMaxSize(std.StyleAllocator* pThis)
    {
        return 82595524u;
    }

    /// <summary>
    /// Copies the pointer block with one memmove_s and returns the slot past the last one written.
    /// The byte count is the pointer difference rounded down to whole 4-byte slots. Example: _First
    /// 100, _Last 112 and _Dest 500 copy 12 bytes and return 512. An empty range copies nothing and
    /// returns _Dest.
    /// </summary>
    internal static unsafe RtfStyle** CopyStylePointers(RtfStyle** _First, RtfStyle** _Last, RtfStyle** _Dest, std.StyleMapAllocator* _Al)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (RtfStyle**)num2;
    }

    /// <summary>
    /// Writes the same pointer into _Count consecutive slots; a count of 0 writes nothing.
    /// </summary>
    internal static unsafe void FillStylePointers(RtfStyle** _First, uint _Count, RtfStyle** _Val, std.StyleMapAllocator* _Al)
    {
        uint num = _Count;
        RtfStyle** ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *(int*)ptr = *(int*)_Val;
                num--;
                ptr = (RtfStyle**)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    /// <summary>
    /// Pointer slots need no destruction, so this does nothing.
    /// </summary>
    internal static unsafe void DestroyStylePointerRange(RtfStyle** _First, RtfStyle** _Last, std.StyleMapAllocator* _Al)
    {
    }

    /// <summary>
    /// Stateless conversion that returns its target.
    /// </summary>
    internal static unsafe std.StyleMapAllocator* StyleMapAllocatorConstruct(std.StyleMapAllocator* pThis, std.StyleAllocator* __formal)
    {
        return pThis;
    }

    /// <summary>
    /// Same as StyleAllocatorConstructElement without the allocator argument.
    /// </summary>
    internal static unsafe void ConstructStyle(RtfStyle* _Ptr, RtfStyle* _Val)
    {
        RtfStyle* ptr = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                RtfStyleCopyConstruct(_Ptr, _Val);
            }

            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                delete(ptr, ptr);
            }
        }
    }

    internal static unsafe void DestroyStylePointer(RtfStyle** _Ptr)
    {
    }

    /// <summary>
    /// Returns the element pointer held in word 4 of the iterator.
    /// </summary>
    internal static unsafe RtfCommandElement* CommandIteratorPointer(std.CommandIterator* _It)
    {
        return (RtfCommandElement*)*(int*)((byte*)_It + 4);
    }

    /// <summary>
    /// Linear search over 8-byte command elements, comparing each string with _Val. It returns the
    /// first match or _Last.
    /// </summary>
    internal static unsafe RtfCommandElement* FindCommand(RtfCommandElement* _First, RtfCommandElement* _Last, std.String* _Val)
    {
        if (_First != _Last)
        {
            while (!StringEquals((std.String*)*(int*)_First, _Val))
            {
                _First = (RtfCommandElement*)((byte*)_First + 8);
                if (_First == _Last)
                {
                    break;
                }
            }
        }

        return _First;
    }

    /// <summary>
    /// Sets only the position word of _Dest.
    /// </summary>
    internal static unsafe void SetCommandIterator(std.CommandIterator* _Dest, RtfCommandElement** _Src)
    {
        *(int*)((byte*)_Dest + 4) = *(int*)_Src;
    }

    /// <summary>
    /// Tag helper that only selects an overload.
    /// </summary>
    internal static unsafe std.random_access_iterator_tag* StyleConstIteratorCategory(std.random_access_iterator_tag* retval, std.StyleDequeConstIterator* param)
    {
        return retval;
    }

    internal static unsafe RtfStyle** UncheckedStylePointer(RtfStyle*** _It)
    {
        return (RtfStyle**)*(int*)_It;
    }

    internal static unsafe std._Scalar_ptr_iterator_tag StylePointerTag(RtfStyle*** param, RtfStyle*** param0)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Same single memmove_s copy as CopyStylePointers, selected by its tag parameters.
    /// </summary>
    internal static unsafe RtfStyle** CopyStylePointersChecked(RtfStyle** _First, RtfStyle** _Last, RtfStyle** _Dest, std.StyleMapAllocator* param, std._Scalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (RtfStyle**)num2;
    }

    /// <summary>
    /// Same fill loop as FillStylePointers.
    /// </summary>
    internal static unsafe void FillStylePointersChecked(RtfStyle** _First, uint _Count, RtfStyle** _Val, std.StyleMapAllocator* param, std._Scalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        uint num = _Count;
        RtfStyle** ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *(int*)ptr = *(int*)_Val;
                num--;
                ptr = (RtfStyle**)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    internal static unsafe void DestroyStylePointerRange(RtfStyle** _First, RtfStyle** _Last, std.StyleMapAllocator* _Al, std._Scalar_ptr_iterator_tag param)
    {
    }

    /// <summary>
    /// Sets only the position word.
    /// </summary>
    internal static unsafe void CommandIteratorSetBase(std.CommandIterator* pThis, RtfCommandElement* _Base)
    {
        *(int*)((byte*)pThis + 4) = (int)_Base;
    }

    /// <summary>
    /// Deque iterators hold logical offsets, so the difference is the raw offset difference with no
    /// division. The subtraction is unsigned and then cast, so an earlier left iterator gives a
    /// negative count. Example: offsets 9 and 6 give 3, and 6 and 9 give -3.
    /// </summary>
    internal static unsafe int StyleIteratorDifference(std.StyleDequeIterator* left, std.StyleDequeConstIterator* right)
    {
        uint num = *(uint*)((byte*)left + 4);
        if (num == 0 || (int)num != *(int*)((byte*)right + 4))
        {
            _invalid_parameter_noinfo();
        }

        uint num2 = *(uint*)((byte*)right + 8);
        uint num3 = *(uint*)((byte*)left + 8);
        return (int)(num3 - num2);
    }

    /// <summary>
    /// Checks that both iterators name the same nonzero deque, then compares offsets.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool StyleConstIteratorNotEqual(std.StyleDequeConstIterator* left, std.StyleDequeConstIterator* right)
    {
        uint num = *(uint*)((byte*)left + 4);
        if (num == 0 || (int)num != *(int*)((byte*)right + 4))
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 8) != *(int*)((byte*)right + 8);
    }

    /// <summary>
    /// Const version of the offset difference, with the same container check.
    /// </summary>
    internal static unsafe int StyleConstIteratorDifference(std.StyleDequeConstIterator* left, std.StyleDequeConstIterator* right)
    {
        uint num = *(uint*)((byte*)left + 4);
        if (num == 0 || (int)num != *(int*)((byte*)right + 4))
        {
            _invalid_parameter_noinfo();
        }

        uint num2 = *(uint*)((byte*)right + 8);
        uint num3 = *(uint*)((byte*)left + 8);
        return (int)(num3 - num2);
    }

    /// <summary>
    /// Equality of offsets after the same container check.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool StyleConstIteratorEquals(std.StyleDequeConstIterator* left, std.StyleDequeConstIterator* right)
    {
        uint num = *(uint*)((byte*)left + 4);
        if (num == 0 || (int)num != *(int*)((byte*)right + 4))
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 8) == *(int*)((byte*)right + 8);
    }

    /// <summary>
    /// Returns the element pointer without any check.
    /// </summary>
    internal static unsafe RtfCommandElement* CheckedCommandPointer(std.CommandIterator* _It, std._Different_checked_iterator_base_type_tag param)
    {
        return (RtfCommandElement*)*(int*)((byte*)_It + 4);
    }

    internal static unsafe RtfStyle** UncheckedStylePointer(RtfStyle*** _It, std._Unchanged_checked_iterator_base_type_tag param)
    {
        return (RtfStyle**)*(int*)_It;
    }

    /// <summary>
    /// Same fill loop, with no allocator or tag arguments.
    /// </summary>
    internal static unsafe void FillStylePointersUnchecked(RtfStyle** _First, uint _Count, RtfStyle** _Val)
    {
        uint num = _Count;
        RtfStyle** ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *(int*)ptr = *(int*)_Val;
                num--;
                ptr = (RtfStyle**)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    /// <summary>
    /// Copies container and offset and clears word 0.
    /// </summary>
    [SpecialName]
    internal static unsafe std.UncheckedStyleIterator* UncheckedStyleIteratorConstruct(std.UncheckedStyleIterator* to, std.UncheckedStyleIterator* from)
    {
        *(int*)to = 0;
        *(int*)((byte*)to + 4) = *(int*)((byte*)from + 4);
        *(int*)((byte*)to + 8) = *(int*)((byte*)from + 8);
        return to;
    }

    internal static unsafe RtfCommandElement* CommandIteratorBase(std.CommandIterator* pThis)
    {
        return (RtfCommandElement*)*(int*)((byte*)pThis + 4);
    }

    [SpecialName]
    internal static unsafe std.UncheckedStyleConstIterator* UncheckedStyleConstIteratorConstruct(std.UncheckedStyleConstIterator* to, std.UncheckedStyleConstIterator* _Right)
    {
        *(int*)to = 0;
        *(int*)((byte*)to + 4) = *(int*)((byte*)_Right + 4);
        *(int*)((byte*)to + 8) = *(int*)((byte*)_Right + 8);
        return to;
    }

    /// <summary>
    /// Adds the offset distance from _First to _Last to *_Off. Example: offsets 2 and 7 add 5. It
    /// checks that _Last has a nonzero container equal to _First's.
    /// </summary>
    internal static unsafe void AdvanceStyleDistance(std.StyleDequeConstIterator* _First, std.StyleDequeConstIterator* _Last, uint* _Off, std.random_access_iterator_tag param0)
    {
        uint num = *(uint*)((byte*)_Last + 4);
        if (num == 0 || (int)num != *(int*)((byte*)_First + 4))
        {
            _invalid_parameter_noinfo();
        }

        uint num2 = *(uint*)((byte*)_First + 8);
        uint num3 = *(uint*)((byte*)_Last + 8);
        uint num4 = num3 - num2;
        *(int*)_Off = *(int*)_Off + (int)num4;
    }

    /// <summary>
    /// Drops the checked wrapper by copying the container and offset words and clearing word 0. The
    /// unchecked iterators that result are compared and moved without container checks.
    /// </summary>
    internal static unsafe std.UncheckedStyleConstIterator* UncheckStyleConstIterator(std.UncheckedStyleConstIterator* retval, std.StyleDequeConstIterator* _It)
    {
        *(int*)retval = 0;
        *(int*)((byte*)retval + 4) = *(int*)((byte*)_It + 4);
        *(int*)((byte*)retval + 8) = *(int*)((byte*)_It + 8);
        return retval;
    }

    internal static unsafe std.random_access_iterator_tag* StyleConstIteratorPairCategory(std.random_access_iterator_tag* retval, std.StyleDequeConstIterator* param, std.StyleDequeIterator* param0)
    {
        return retval;
    }

    internal static unsafe std._Nonscalar_ptr_iterator_tag StyleConstIteratorPairTag(std.StyleDequeConstIterator* param, std.StyleDequeIterator* param0)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal static unsafe std._Range_checked_iterator_tag StyleRangeCheckedTag(std.StyleDequeIterator* param)
    {
        return default(std._Range_checked_iterator_tag);
    }

    internal static unsafe std.UncheckedStyleIterator* UncheckStyleIterator(std.UncheckedStyleIterator* retval, std.StyleDequeIterator* _It)
    {
        *(int*)retval = 0;
        *(int*)((byte*)retval + 4) = *(int*)((byte*)_It + 4);
        *(int*)((byte*)retval + 8) = *(int*)((byte*)_It + 8);
        return retval;
    }

    internal static unsafe std.random_access_iterator_tag* StyleIteratorPairCategory(std.random_access_iterator_tag* retval, std.StyleDequeIterator* param, std.StyleDequeIterator* param0)
    {
        return retval;
    }

    internal static unsafe std._Nonscalar_ptr_iterator_tag StyleIteratorPairTag(std.StyleDequeIterator* param, std.StyleDequeIterator* param0)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal static unsafe std.random_access_iterator_tag* StylePointerCategory(std.random_access_iterator_tag* retval, RtfStyle*** param)
    {
        return retval;
    }

    internal static unsafe void FillStylePointersN(RtfStyle** _First, uint _Count, RtfStyle** _Val, std.random_access_iterator_tag param, std._Range_checked_iterator_tag param0)
    {
        uint num = _Count;
        RtfStyle** ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *(int*)ptr = *(int*)_Val;
                num--;
                ptr = (RtfStyle**)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    /// <summary>
    /// Offset difference with no container check; the unsigned subtraction is cast to int as in
    /// StyleIteratorDifference.
    /// </summary>
    internal static unsafe int UncheckedStyleConstIteratorDifference(std.UncheckedStyleConstIterator* left, std.UncheckedStyleConstIterator* right)
    {
        uint num = *(uint*)((byte*)right + 8);
        uint num2 = *(uint*)((byte*)left + 8);
        return (int)(num2 - num);
    }

    internal static unsafe int UncheckedStyleIteratorDifference(std.UncheckedStyleIterator* left, std.UncheckedStyleConstIterator* right)
    {
        uint num = *(uint*)((byte*)right + 8);
        uint num2 = *(uint*)((byte*)left + 8);
        return (int)(num2 - num);
    }

    internal static unsafe std.UncheckedStyleConstIterator* UncheckStyleConstIteratorTagged(std.UncheckedStyleConstIterator* retval, std.StyleDequeConstIterator* _It, std._Different_checked_iterator_base_type_tag param)
    {
        *(int*)retval = 0;
        *(int*)((byte*)retval + 4) = *(int*)((byte*)_It + 4);
        *(int*)((byte*)retval + 8) = *(int*)((byte*)_It + 8);
        return retval;
    }

    internal static unsafe std.UncheckedStyleIterator* UncheckStyleIteratorTagged(std.UncheckedStyleIterator* retval, std.StyleDequeIterator* _It, std._Different_checked_iterator_base_type_tag param)
    {
        *(int*)retval = 0;
        *(int*)((byte*)retval + 4) = *(int*)((byte*)_It + 4);
        *(int*)((byte*)retval + 8) = *(int*)((byte*)_It + 8);
        return retval;
    }

    /// <summary>
    /// Same fill loop, advancing _First itself instead of a copy.
    /// </summary>
    internal static unsafe void FillStylePointersN(RtfStyle** _First, uint _Count, RtfStyle** _Val, std._Range_checked_iterator_tag param)
    {
        if (0 < _Count)
        {
            do
            {
                *(int*)_First = *(int*)_Val;
                _Count--;
                _First = (RtfStyle**)((byte*)_First + 4);
            }
            while (_Count > 0);
        }
    }

    /// <summary>
    /// Copies container and offset into the unchecked iterator and clears word 0.
    /// </summary>
    internal static unsafe std.UncheckedStyleIterator* StyleIteratorUnchecked(std.StyleDequeIterator* _It, std.UncheckedStyleIterator* retval)
    {
        *(int*)retval = 0;
        *(int*)((byte*)retval + 4) = *(int*)((byte*)_It + 4);
        *(int*)((byte*)retval + 8) = *(int*)((byte*)_It + 8);
        return retval;
    }

    internal static unsafe std.UncheckedStyleConstIterator* StyleConstIteratorUnchecked(std.StyleDequeConstIterator* _It, std.UncheckedStyleConstIterator* retval)
    {
        *(int*)retval = 0;
        *(int*)((byte*)retval + 4) = *(int*)((byte*)_It + 4);
        *(int*)((byte*)retval + 8) = *(int*)((byte*)_It + 8);
        return retval;
    }

    /// <summary>
    /// Advances by one logical offset; nothing checks the deque bounds.
    /// </summary>
    internal static unsafe std.UncheckedStyleConstIterator* UncheckedStyleConstIteratorIncrement(std.UncheckedStyleConstIterator* pThis)
    {
        *(int*)((byte*)pThis + 8) += 1;
        return pThis;
    }

    /// <summary>
    /// Compares offsets only, with no container check.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool UncheckedStyleConstIteratorNotEqual(std.UncheckedStyleConstIterator* left, std.UncheckedStyleConstIterator* right)
    {
        return *(int*)((byte*)left + 8) != *(int*)((byte*)right + 8);
    }

    /// <summary>
    /// Reads through the const version, which shares the same layout.
    /// </summary>
    internal static unsafe RtfStyle* UncheckedStyleIteratorValue(std.UncheckedStyleIterator* pThis)
    {
        return UncheckedStyleConstIteratorValue((std.UncheckedStyleConstIterator*)pThis);
    }

    /// <summary>
    /// Moves forward one offset with no bounds check.
    /// </summary>
    internal static unsafe std.UncheckedStyleIterator* UncheckedStyleIteratorIncrement(std.UncheckedStyleIterator* pThis)
    {
        *(int*)((byte*)pThis + 8) += 1;
        return pThis;
    }

    /// <summary>
    /// Moves back one offset with no bounds check; offset 0 wraps to uint.MaxValue.
    /// </summary>
    internal static unsafe std.UncheckedStyleIterator* UncheckedStyleIteratorDecrement(std.UncheckedStyleIterator* pThis)
    {
        *(int*)((byte*)pThis + 8) -= 1;
        return pThis;
    }

    /// <summary>
    /// Builds an unchecked iterator from a container and an offset without validating either.
    /// </summary>
    internal static unsafe std.UncheckedStyleConstIterator* UncheckedStyleConstIteratorConstruct(std.UncheckedStyleConstIterator* to, uint _Off, std._Container_base* _Pdeque)
    {
        *(int*)to = 0;
        *(int*)((byte*)to + 4) = (int)_Pdeque;
        *(uint*)((byte*)to + 8) = _Off;
        return to;
    }

    internal static unsafe std.UncheckedStyleConstIterator* UncheckedStyleConstIteratorDecrement(std.UncheckedStyleConstIterator* pThis)
    {
        *(int*)((byte*)pThis + 8) -= 1;
        return pThis;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool UncheckedStyleConstIteratorEquals(std.UncheckedStyleConstIterator* left, std.UncheckedStyleConstIterator* right)
    {
        return *(int*)((byte*)left + 8) == *(int*)((byte*)right + 8);
    }

    internal static unsafe std.UncheckedStyleIterator* UncheckedStyleIteratorConstruct(std.UncheckedStyleIterator* to, uint _Off, std._Container_base* _Pdeque)
    {
        *(int*)to = 0;
        *(int*)((byte*)to + 4) = (int)_Pdeque;
        *(uint*)((byte*)to + 8) = _Off;
        return to;
    }

    /// <summary>
    /// Checks that both command iterators name the same nonzero vector, then compares element
    /// pointers.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CommandConstIteratorNotEqual(std.CommandConstIterator* left, std.CommandConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) != *(int*)((byte*)right + 4);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CommandConstIteratorEquals(std.CommandConstIterator* left, std.CommandConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) == *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Zeroes both words, giving an iterator with no container.
    /// </summary>
    internal static unsafe std.CommandIterator* MakeCommandIterator(std.CommandIterator* pThis)
    {
        *(int*)pThis = 0;
        *(int*)((byte*)pThis + 4) = 0;
        return pThis;
    }

    internal static unsafe std.CommandConstIterator* MakeCommandConstIterator(std.CommandConstIterator* pThis)
    {
        *(int*)pThis = 0;
        *(int*)((byte*)pThis + 4) = 0;
        return pThis;
    }

    /// <summary>
    /// ints need no per-element cleanup, so only the buffer is deleted before the three words are
    /// zeroed.
    /// </summary>
    internal static unsafe void IntVectorDestroy(IntVector* pThis)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            delete((void*)first);
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// Empty int vector in the shared three-word layout.
    /// </summary>
    internal static unsafe IntVector* IntVectorConstruct(IntVector* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        return pThis;
    }

    /// <summary>
    /// Copies the embedded Style at offset 4 and then the contents of the three int vectors.
    /// Self-assignment is skipped.
    /// </summary>
    internal static unsafe RtfStyle* RtfStyleAssign(RtfStyle* pThis, RtfStyle* _Right)
    {
        if (_Right != pThis)
        {
            Style* ptr;
            if (_Right != null)
            {
                ptr = (Style*)((byte*)_Right + 4);
            }
            else
            {
                ptr = null;
            }

            StyleAssign((Style*)((byte*)pThis + 4), ptr);
            // The int vectors are reached through pointers at offsets 40, 44 and 48, so assignment
            // copies their contents into pThis's own vectors rather than sharing them.
            IntVectorBaseAssign((std.IntVectorBase*)*(int*)((byte*)pThis + 40), (std.IntVectorBase*)*(int*)((byte*)_Right + 40));
            IntVectorBaseAssign((std.IntVectorBase*)*(int*)((byte*)pThis + 44), (std.IntVectorBase*)*(int*)((byte*)_Right + 44));
            IntVectorBaseAssign((std.IntVectorBase*)*(int*)((byte*)pThis + 48), (std.IntVectorBase*)*(int*)((byte*)_Right + 48));
        }

        return pThis;
    }

    /// <summary>
    /// Forwards to IntVectorBaseAssign; the layouts are the same.
    /// </summary>
    internal static unsafe IntVector* IntVectorAssign(IntVector* pThis, IntVector* _Right)
    {
        IntVectorBaseAssign((std.IntVectorBase*)pThis, (std.IntVectorBase*)_Right);
        return pThis;
    }

    /// <summary>
    /// Copy-constructs through IntVectorBaseCopyConstruct on the shared layout.
    /// </summary>
    [SpecialName]
    internal static unsafe IntVector* IntVectorConstruct(IntVector* pThis, IntVector* _Right)
    {
        IntVectorBaseCopyConstruct((std.IntVectorBase*)pThis, (std.IntVectorBase*)_Right);
        return pThis;
    }

    /// <summary>
    /// Deletes the int buffer, zeroes the three words, and frees the vector itself when bit 0 of
    /// flags is set.
    /// </summary>
    internal static unsafe void* IntVectorDeletingDestructor(IntVector* pThis, uint flags)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            delete((void*)first);
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        if ((flags & 1u) != 0)
        {
            delete(pThis);
        }

        return pThis;
    }

    /// <summary>
    /// The inside-table flag is the byte at offset 24, just after the 20-byte Style that starts at
    /// offset 4.
    /// </summary>
    internal static unsafe void SetInsideTable(RtfStyle* pThis, [MarshalAs(UnmanagedType.U1)] bool insideTable)
    {
        *(byte*)((byte*)pThis + 24) = (insideTable ? ((byte)1) : ((byte)0));
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsInsideTable(RtfStyle* pThis)
    {
        return ((byte*)pThis)[24] != 0;
    }

    /// <summary>
    /// Pending values wait at offsets 28, 32 and 36 until CommitPendingValues appends them.
    /// </summary>
    internal static unsafe void SetFirstPendingValue(RtfStyle* pThis, int value)
    {
        *(int*)((byte*)pThis + 28) = value;
    }

    internal static unsafe void SetSecondPendingValue(RtfStyle* pThis, int value)
    {
        *(int*)((byte*)pThis + 32) = value;
    }

    internal static unsafe void SetThirdPendingValue(RtfStyle* pThis, int value)
    {
        *(int*)((byte*)pThis + 36) = value;
    }

    /// <summary>
    /// Appends the three pending values to their matching vectors in one step, so entry i of each
    /// vector comes from the same commit. The pending fields keep their values afterwards.
    /// </summary>
    internal static unsafe void CommitPendingValues(RtfStyle* pThis)
    {
        IntVectorPushBack((std.IntVectorBase*)*(int*)((byte*)pThis + 40), (int*)((byte*)pThis + 28));
        IntVectorPushBack((std.IntVectorBase*)*(int*)((byte*)pThis + 44), (int*)((byte*)pThis + 32));
        IntVectorPushBack((std.IntVectorBase*)*(int*)((byte*)pThis + 48), (int*)((byte*)pThis + 36));
    }

    internal static unsafe std.IntVectorBase* IntVectorBaseConstruct(std.IntVectorBase* pThis)
    {
        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
        return pThis;
    }

    internal static unsafe void IntVectorBaseDestroy(std.IntVectorBase* pThis)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            delete((void*)first);
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// Makes pThis hold a copy of _Right's ints, picking one of three paths: overwrite in place,
    /// overwrite and append into spare capacity, or replace the buffer. Self-assignment is skipped.
    /// </summary>
    internal static unsafe std.IntVectorBase* IntVectorBaseAssign(std.IntVectorBase* pThis, std.IntVectorBase* _Right)
    {
        if (pThis != _Right)
        {
            uint rightFirst = *(uint*)((byte*)_Right + 4);
            int rightSize = 0;
            int rightLast = 0;
            // A zero start pointer means no buffer, so the size stays 0.
            if (rightFirst != 0)
            {
                rightLast = *(int*)((byte*)_Right + 8);
                rightSize = (rightLast - (int)rightFirst) / 4;
            }

            // An empty source clears the target through IntVectorClear.
            if (rightSize == 0)
            {
                IntVectorClear(pThis);
            }
            else
            {
                uint first = *(uint*)((byte*)pThis + 4);
                int size;
                if (first == 0)
                {
                    size = 0;
                }
                else
                {
                    // Shifting right by 2 divides the byte span by 4, the size of an int, giving
                    // the element count.
                    size = *(int*)((byte*)pThis + 8) - (int)first >> 2;
                }

                // Enough elements already exist: the source ints are copied over them and last
                // moves to start plus the source size. Example: target size 5 and source size 3
                // leave size 3 in the old buffer.
                if ((uint)rightSize <= (uint)size)
                {
                    CopyInts((int*)rightFirst, (int*)rightLast, (int*)first);
                    uint rightStart = *(uint*)((byte*)_Right + 4);
                    int newSize;
                    if (rightStart == 0)
                    {
                        newSize = 0;
                    }
                    else
                    {
                        newSize = *(int*)((byte*)_Right + 8) - (int)rightStart >> 2;
                    }

                    *(int*)((byte*)pThis + 8) = newSize * 4 + *(int*)((byte*)pThis + 4);
                }
                else
                {
                    int capacity;
                    if (first == 0)
                    {
                        capacity = 0;
                    }
                    else
                    {
                        capacity = *(int*)((byte*)pThis + 12) - (int)first >> 2;
                    }

                    // The source fits in the current capacity. The first size source ints
                    // overwrite existing elements and the rest are copied into the unused tail at
                    // the old last, which becomes the new last. Example: target size 2 and
                    // capacity 4 with source size 3 overwrite two ints and append one, giving size
                    // 3.
                    if ((uint)rightSize <= (uint)capacity)
                    {
                        // mid is the source element that lines up with the target's old last.
                        int* mid = (int*)(IntVectorSize(pThis) * 4u + rightFirst);
                        CopyInts((int*)rightFirst, mid, (int*)first);
                        *(int*)((byte*)pThis + 8) = (int)IntVectorUninitializedCopy(pThis, mid, (int*)*(int*)((byte*)_Right + 8), (int*)*(int*)((byte*)pThis + 8));
                    }
                    else
                    {
                        // The capacity is too small: the old buffer is deleted and IntVectorBuy
                        // allocates exactly the source size. Buy zeroes the three words first, so
                        // the freed pointer is not kept.
                        if (first != 0)
                        {
                            delete((void*)first);
                        }

                        if (IntVectorBuy(pThis, IntVectorSize(_Right)))
                        {
                            *(int*)((byte*)pThis + 8) = (int)IntVectorUninitializedCopy(pThis, (int*)*(int*)((byte*)_Right + 4), (int*)*(int*)((byte*)_Right + 8), (int*)*(int*)((byte*)pThis + 4));
                        }
                    }
                }
            }
        }

        return pThis;
    }

    /// <summary>
    /// Counts used ints between start and last; with no buffer the result is 0.
    /// </summary>
    internal static unsafe uint IntVectorSize(std.IntVectorBase* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 8);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 4;
        }

        return (uint)result;
    }

    /// <summary>
    /// Returns the address of element _Pos after checking that a buffer exists and _Pos is below
    /// the size. Example: _Pos 2 gives start plus 8. An out-of-range position is reported, and the
    /// address is still computed.
    /// </summary>
    internal static unsafe int* IntVectorAt(std.IntVectorBase* pThis, uint _Pos)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        if (num == 0 || _Pos >= (uint)((*(int*)((byte*)pThis + 8) - (int)num) / 4))
        {
            _invalid_parameter_noinfo();
        }

        return (int*)((int)(_Pos * 4u) + *(int*)((byte*)pThis + 4));
    }

    /// <summary>
    /// Counts int slots between start and the end of storage.
    /// </summary>
    internal static unsafe uint IntVectorCapacity(std.IntVectorBase* pThis)
    {
        uint num = *(uint*)((byte*)pThis + 4);
        int result;
        if (num == 0)
        {
            result = 0;
        }
        else
        {
            int num2 = *(int*)((byte*)pThis + 12);
            int num3 = *(int*)((byte*)pThis + 4);
            result = (num2 - num3) / 4;
        }

        return (uint)result;
    }

    /// <summary>
    /// Const begin iterator with the start-above-last check.
    /// </summary>
    internal static unsafe std.IntConstIterator* IntVectorBegin(std.IntVectorBase* pThis, std.IntConstIterator* retval)
    {
        int* first = (int*)*(int*)((byte*)pThis + 4);
        *(int*)retval = 0;
        if ((uint)first > *(uint*)((byte*)pThis + 8))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)first;
        return retval;
    }

    /// <summary>
    /// Mutable end iterator pointing at last.
    /// </summary>
    internal static unsafe std.IntIterator* IntVectorEnd(std.IntVectorBase* pThis, std.IntIterator* retval)
    {
        int* last = (int*)*(int*)((byte*)pThis + 8);
        *(int*)retval = 0;
        if (*(uint*)((byte*)pThis + 4) > (uint)last)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)last;
        return retval;
    }

    /// <summary>
    /// Const end iterator pointing at last.
    /// </summary>
    internal static unsafe std.IntConstIterator* IntVectorEnd(std.IntVectorBase* pThis, std.IntConstIterator* retval)
    {
        int* last = (int*)*(int*)((byte*)pThis + 8);
        *(int*)retval = 0;
        if (*(uint*)((byte*)pThis + 4) > (uint)last)
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)last;
        return retval;
    }

    /// <summary>
    /// Resets to empty, returns false for 0, raises a length error above 1073741823, then
    /// allocates. Example: capacity 5 at 7000 puts the storage end at 7020.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IntVectorBuy(std.IntVectorBase* _Buf, uint _Capacity)
    {
        *(int*)((byte*)_Buf + 4) = 0;
        *(int*)((byte*)_Buf + 8) = 0;
        *(int*)((byte*)_Buf + 12) = 0;
        if (_Capacity == 0)
        {
            return false;
        }

        if (1073741823 < _Capacity)
        {
            IntVectorLengthError();
        }

        int* buffer = IntAllocatorAllocate((std.IntAllocator*)_Buf, _Capacity);
        *(int*)((byte*)_Buf + 4) = (int)buffer;
        *(int*)((byte*)_Buf + 8) = (int)buffer;
        *(int*)((byte*)_Buf + 12) = (int)_Capacity * 4 + (int)buffer;
        return true;
    }

    /// <summary>
    /// ints need no destruction, so this does nothing.
    /// </summary>
    internal static unsafe void IntVectorDestroyRange(std.IntVectorBase* pThis, int* _First, int* _Last)
    {
    }

    /// <summary>
    /// Deletes the buffer, if any, and zeroes the three words.
    /// </summary>
    internal static unsafe void IntVectorTidy(std.IntVectorBase* pThis)
    {
        uint first = *(uint*)((byte*)pThis + 4);
        if (first != 0)
        {
            delete((void*)first);
        }

        *(int*)((byte*)pThis + 4) = 0;
        *(int*)((byte*)pThis + 8) = 0;
        *(int*)((byte*)pThis + 12) = 0;
    }

    /// <summary>
    /// Writes *_Val into _Count ints starting at _Ptr and returns the address just past them.
    /// Example: _Ptr 400 and count 3 return 412.
    /// </summary>
    internal static unsafe int* FillInts(std.IntVectorBase* pThis, int* _Ptr, uint _Count, int* _Val)
    {
        int* intPtr = _Ptr;
        uint num = _Count;
        if (0 < _Count)
        {
            do
            {
                *intPtr = *_Val;
                num--;
                intPtr = (int*)((byte*)intPtr + 4);
            }
            while (num > 0);
        }

        return (int*)((int)(_Count * 4u) + (int)_Ptr);
    }

    /// <summary>
    /// Stateless allocator helpers that return their target.
    /// </summary>
    internal static unsafe std.fo* IntAllocatorRebind(std.fo* pThis, std.IntAllocator* __formal)
    {
        return pThis;
    }

    internal static unsafe std.IntAllocator* IntAllocatorConstruct(std.IntAllocator* pThis)
    {
        return pThis;
    }

    [SpecialName]
    internal static unsafe std.IntAllocator* IntAllocatorConstruct(std.IntAllocator* to, std.IntAllocator* from)
    {
        return to;
    }

    /// <summary>
    /// The count is ignored; the whole block is freed.
    /// </summary>
    internal static unsafe void IntAllocatorDeallocate(std.IntAllocator* pThis, int* _Ptr, uint __formal)
    {
        delete(_Ptr);
    }

    /// <summary>
    /// Mutable begin iterator with the start-above-last check.
    /// </summary>
    internal static unsafe std.IntIterator* IntVectorBegin(std.IntVectorBase* pThis, std.IntIterator* retval)
    {
        int* first = (int*)*(int*)((byte*)pThis + 4);
        *(int*)retval = 0;
        if ((uint)first > *(uint*)((byte*)pThis + 8))
        {
            _invalid_parameter_noinfo();
        }

        *(int*)retval = (int)pThis;
        *(int*)((byte*)retval + 4) = (int)first;
        return retval;
    }

    /// <summary>
    /// The same limit that IntVectorBuy enforces.
    /// </summary>
    internal static unsafe uint IntVectorMaxSize(std.IntVectorBase* pThis)
    {
        return 1073741823u;
    }

    /// <summary>
    /// Accepts _Ptr only within the container's start-to-last range, both ends included; otherwise
    /// it reports the problem and fills in the iterator anyway.
    /// </summary>
    internal static unsafe std.IntConstIterator* MakeIntConstIterator(std.IntConstIterator* retval, int* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// Mutable version with the same range check.
    /// </summary>
    internal static unsafe std.IntIterator* MakeIntIterator(std.IntIterator* retval, int* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)retval = 0;
        if (_Pvector != null && *(uint*)((byte*)_Pvector + 4) <= (uint)_Ptr && (uint)_Ptr <= *(uint*)((byte*)_Pvector + 8))
        {
            *(int*)retval = (int)_Pvector;
            *(int*)((byte*)retval + 4) = (int)_Ptr;
            return retval;
        }

        _invalid_parameter_noinfo();
        *(int*)retval = (int)_Pvector;
        *(int*)((byte*)retval + 4) = (int)_Ptr;
        return retval;
    }

    /// <summary>
    /// Distance in ints: the byte difference divided by 4.
    /// </summary>
    internal static unsafe int IntIteratorDifference(std.IntIterator* left, std.IntConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 4;
    }

    /// <summary>
    /// Clears the container word.
    /// </summary>
    internal static unsafe std.IntIteratorBase* IntIteratorBaseInit(std.IntIteratorBase* pThis)
    {
        *(int*)pThis = 0;
        return pThis;
    }

    internal static unsafe uint IntAllocatorMaxSize(std.IntAllocator* pThis)
    {
        return 1073741823u;
    }

    /// <summary>
    /// Const version of the int distance.
    /// </summary>
    internal static unsafe int IntConstIteratorDifference(std.IntConstIterator* left, std.IntConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return (*(int*)((byte*)left + 4) - *(int*)((byte*)right + 4)) / 4;
    }

    /// <summary>
    /// Checks that both iterators name the same nonzero vector, then compares element pointers.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IntConstIteratorNotEqual(std.IntConstIterator* left, std.IntConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) != *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Equality of element pointers after the same container check.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IntConstIteratorEquals(std.IntConstIterator* left, std.IntConstIterator* right)
    {
        uint num = *(uint*)left;
        if (num == 0 || (int)num != *(int*)right)
        {
            _invalid_parameter_noinfo();
        }

        return *(int*)((byte*)left + 4) == *(int*)((byte*)right + 4);
    }

    /// <summary>
    /// Copies [_First, _Last) to _Dest with one memmove_s and returns the address just past the
    /// copy. Example: 3 ints from 100 to 500 return 512. An empty range returns _Dest unchanged.
    /// </summary>
    internal static unsafe int* CopyInts(int* _First, int* _Last, int* _Dest)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    /// <summary>
    /// Same bulk copy into unused storage. Plain ints need no constructor, so a byte copy is
    /// enough.
    /// </summary>
    internal static unsafe int* IntVectorUninitializedCopy(std.IntVectorBase* pThis, int* _First, int* _Last, int* _Ptr)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Ptr;
        if (num > 0)
        {
            memmove_s(_Ptr, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    /// <summary>
    /// ints need no destruction, so this does nothing.
    /// </summary>
    internal static unsafe void DestroyIntRange(int* _First, int* _Last, std.IntAllocator* _Al)
    {
    }

    /// <summary>
    /// Writes *_Val into _Count slots; a count of 0 writes nothing.
    /// </summary>
    internal static unsafe void FillIntsUninitialized(int* _First, uint _Count, int* _Val, std.IntAllocator* _Al)
    {
        uint num = _Count;
        int* ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *ptr = *_Val;
                num--;
                ptr = (int*)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    /// <summary>
    /// A move of ints is a copy, done with one memmove_s.
    /// </summary>
    internal static unsafe int* IntVectorUninitializedMove(std.IntVectorBase* pThis, int* _First, int* _Last, int* _Ptr)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Ptr;
        if (num > 0)
        {
            memmove_s(_Ptr, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    /// <summary>
    /// Writes *_Val into each slot from _First up to _Last.
    /// </summary>
    internal static unsafe void FillIntRange(int* _First, int* _Last, int* _Val)
    {
        int* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                *ptr = *_Val;
                ptr = (int*)((byte*)ptr + 4);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Returns the start of the written block, which is _Dest minus the byte count. Because
    /// memmove_s handles overlap, this can shift a block toward the end of its buffer. Example: 3
    /// ints and _Dest 3012 write 3000 to 3011 and return 3000.
    /// </summary>
    internal static unsafe int* CopyIntsBackward(int* _First, int* _Last, int* _Dest)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int* ptr = (int*)((nint)_Dest - num);
        if (num > 0)
        {
            memmove_s(ptr, (uint)num, _First, (uint)num);
        }

        return ptr;
    }

    /// <summary>
    /// Reads the int pointer from the first word of the iterator storage.
    /// </summary>
    internal static unsafe int* UncheckedIntPointer(int** _It)
    {
        return (int*)*(int*)_It;
    }

    internal static unsafe std.random_access_iterator_tag* IntIteratorCategory(std.random_access_iterator_tag* retval, int** param, int** param0)
    {
        return retval;
    }

    internal static unsafe std._Scalar_ptr_iterator_tag IntPointerTag(int** param, int** param0)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Same single-copy forward path as CopyInts.
    /// </summary>
    internal static unsafe int* CopyIntsChecked(int* _First, int* _Last, int* _Dest, std.random_access_iterator_tag param, std._Scalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    /// <summary>
    /// Same single-copy path as CopyInts; the allocator argument is not read.
    /// </summary>
    internal static unsafe int* UninitializedCopyInts(int* _First, int* _Last, int* _Dest, std.IntAllocator* _Al)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    internal static unsafe void DestroyIntRange(int* _First, int* _Last, std.IntAllocator* _Al, std._Scalar_ptr_iterator_tag param)
    {
    }

    internal static unsafe void FillIntsUninitializedChecked(int* _First, uint _Count, int* _Val, std.IntAllocator* param, std._Scalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        uint num = _Count;
        int* ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *ptr = *_Val;
                num--;
                ptr = (int*)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    /// <summary>
    /// Same single-copy path; moving ints is copying them.
    /// </summary>
    internal static unsafe int* UninitializedMoveInts(int* _First, int* _Last, int* _Dest, std.IntAllocator* _Al)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    /// <summary>
    /// Same fill as FillIntRange, advancing _First itself.
    /// </summary>
    internal static unsafe void FillIntsUnchecked(int* _First, int* _Last, int* _Val)
    {
        if (_First != _Last)
        {
            do
            {
                *_First = *_Val;
                _First = (int*)((byte*)_First + 4);
            }
            while (_First != _Last);
        }
    }

    internal static unsafe std._Undefined_move_tag IntMoveTag(int** param)
    {
        return default(std._Undefined_move_tag);
    }

    /// <summary>
    /// Same backward placement as CopyIntsBackward: the block ends at _Dest, and its start is
    /// returned.
    /// </summary>
    internal static unsafe int* MoveIntsBackward(int* _First, int* _Last, int* _Dest, std.random_access_iterator_tag param, std._Undefined_move_tag param0, std._Range_checked_iterator_tag param1)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int* ptr = (int*)((nint)_Dest - num);
        if (num > 0)
        {
            memmove_s(ptr, (uint)num, _First, (uint)num);
        }

        return ptr;
    }

    /// <summary>
    /// Returns the element pointer held in word 4 of the iterator.
    /// </summary>
    internal static unsafe int* IntConstIteratorPointer(std.IntConstIterator* _It)
    {
        return (int*)*(int*)((byte*)_It + 4);
    }

    internal static unsafe std._Scalar_ptr_iterator_tag IntConstIteratorPointerTag(std.IntConstIterator* param, int** param0)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Same single-copy path, selected by tag parameters.
    /// </summary>
    internal static unsafe int* UninitializedCopyIntsChecked(int* _First, int* _Last, int* _Dest, std.IntAllocator* param, std._Scalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    internal static unsafe int* UncheckedIntPointer(int** _It, std._Unchanged_checked_iterator_base_type_tag param)
    {
        return (int*)*(int*)_It;
    }

    internal static unsafe int* UninitializedCopyIntsScalar(int* _First, int* _Last, int* _Dest, std.IntAllocator* param, std._Scalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    /// <summary>
    /// Writes *_Val into _Count consecutive ints.
    /// </summary>
    internal static unsafe void FillIntsN(int* _First, uint _Count, int* _Val)
    {
        uint num = _Count;
        int* ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *ptr = *_Val;
                num--;
                ptr = (int*)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    /// <summary>
    /// Same single-copy path, selected by tag parameters.
    /// </summary>
    internal static unsafe int* UninitializedMoveIntsChecked(int* _First, int* _Last, int* _Dest, std.IntAllocator* _Al, std._Undefined_move_tag param, std._Range_checked_iterator_tag param0)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int num2 = num + (int)_Dest;
        if (num > 0)
        {
            memmove_s(_Dest, (uint)num, _First, (uint)num);
        }

        return (int*)num2;
    }

    /// <summary>
    /// Same backward placement as CopyIntsBackward.
    /// </summary>
    internal static unsafe int* CopyIntsBackwardChecked(int* _First, int* _Last, int* _Dest, std.random_access_iterator_tag param, std._Scalar_ptr_iterator_tag param0, std._Range_checked_iterator_tag param1)
    {
        int num = ((int)((nint)_Last - (nint)_First) / 4) * 4;
        int* ptr = (int*)((nint)_Dest - num);
        if (num > 0)
        {
            memmove_s(ptr, (uint)num, _First, (uint)num);
        }

        return ptr;
    }

    internal static unsafe int* CheckedIntConstPointer(std.IntConstIterator* _It, std._Different_checked_iterator_base_type_tag param)
    {
        return (int*)*(int*)((byte*)_It + 4);
    }

    internal static unsafe std.random_access_iterator_tag* IntPointerCategory(std.random_access_iterator_tag* retval, int** param)
    {
        return retval;
    }

    /// <summary>
    /// Same count-based fill loop.
    /// </summary>
    internal static unsafe void FillIntsNChecked(int* _First, uint _Count, int* _Val, std.random_access_iterator_tag param, std._Range_checked_iterator_tag param0)
    {
        uint num = _Count;
        int* ptr = _First;
        if (0 < _Count)
        {
            do
            {
                *ptr = *_Val;
                num--;
                ptr = (int*)((byte*)ptr + 4);
            }
            while (num > 0);
        }
    }

    internal static unsafe int* IntConstIteratorBase(std.IntConstIterator* pThis)
    {
        return (int*)*(int*)((byte*)pThis + 4);
    }

    /// <summary>
    /// Same fill, decrementing _Count itself.
    /// </summary>
    internal static unsafe void FillIntsNChecked(int* _First, uint _Count, int* _Val, std._Range_checked_iterator_tag param)
    {
        if (_Count > 0)
        {
            do
            {
                *_First = *_Val;
                _Count--;
                _First = (int*)((byte*)_First + 4);
            }
            while (_Count > 0);
        }
    }

    /// <summary>
    /// Writes the character to the stream at offset 4 only when its code point is below 128; higher
    /// code points write nothing.
    /// </summary>
    internal static unsafe void RtfWriterWriteCharacter(RtfWriter* pThis, UnicodeCharacter* character)
    {
        int num = *(int*)character;
        if (num < 128)
        {
            OutputStreamInsertChar((std.OutputStream*)*(int*)((byte*)pThis + 4), (sbyte)num);
        }
    }

    /// <summary>
    /// Table events are accepted and ignored by this writer.
    /// </summary>
    internal static unsafe void RtfWriterTable(RtfWriter* pThis, TableType table)
    {
    }

    /// <summary>
    /// Style changes are accepted and ignored by this writer.
    /// </summary>
    internal static unsafe void RtfWriterSetStyle(RtfWriter* pThis, Style* newStyle)
    {
    }

    /// <summary>
    /// Defaults: justification 0, bold, italic and underline off, and the flag at byte 7 on. The
    /// numbers at offsets 8 to 16 are left as they were.
    /// </summary>
    internal static unsafe Style* StyleConstruct(Style* pThis)
    {
        ((byte*)pThis)[4] = 0;
        ((byte*)pThis)[5] = 0;
        ((byte*)pThis)[6] = 0;
        *(int*)pThis = 0;
        ((byte*)pThis)[7] = 1;
        return pThis;
    }

    /// <summary>
    /// Copies all 20 bytes field by field: justification, the three style bytes, the flag, and the
    /// three numbers. Self-assignment is skipped.
    /// </summary>
    internal static unsafe Style* StyleAssign(Style* pThis, Style* _Right)
    {
        if (_Right != pThis)
        {
            ((byte*)pThis)[4] = ((byte*)_Right)[4];
            ((byte*)pThis)[5] = ((byte*)_Right)[5];
            ((byte*)pThis)[6] = ((byte*)_Right)[6];
            *(int*)pThis = *(int*)_Right;
            ((byte*)pThis)[7] = ((byte*)_Right)[7];
            *(int*)((byte*)pThis + 8) = *(int*)((byte*)_Right + 8);
            *(int*)((byte*)pThis + 12) = *(int*)((byte*)_Right + 12);
            *(int*)((byte*)pThis + 16) = *(int*)((byte*)_Right + 16);
        }

        return pThis;
    }

    /// <summary>
    /// Unlike StyleAssign, this leaves the numbers at offsets 8, 12 and 16 as they were.
    /// </summary>
    internal static unsafe void StyleReset(Style* pThis)
    {
        ((byte*)pThis)[4] = 0;
        ((byte*)pThis)[5] = 0;
        ((byte*)pThis)[6] = 0;
        *(int*)pThis = 0;
        ((byte*)pThis)[7] = 1;
    }

    /// <summary>
    /// Bold is byte 4, stored as 1 or 0.
    /// </summary>
    internal static unsafe void SetBold(Style* pThis, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        ((byte*)pThis)[4] = (value ? ((byte)1) : ((byte)0));
    }

    /// <summary>
    /// Italic is byte 5.
    /// </summary>
    internal static unsafe void SetItalic(Style* pThis, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        ((byte*)pThis)[5] = (value ? ((byte)1) : ((byte)0));
    }

    /// <summary>
    /// Underline is byte 6.
    /// </summary>
    internal static unsafe void SetUnderline(Style* pThis, [MarshalAs(UnmanagedType.U1)] bool value)
    {
        ((byte*)pThis)[6] = (value ? ((byte)1) : ((byte)0));
    }

    /// <summary>
    /// Justification is the whole first word, stored as the enum's int value.
    /// </summary>
    internal static unsafe void SetJustification(Style* pThis, Justification value)
    {
        *(int*)pThis = (int)value;
    }

    /// <summary>
    /// Any nonzero byte 4 reads as bold.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsBold(Style* pThis)
    {
        return ((byte*)pThis)[4] != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsItalic(Style* pThis)
    {
        return ((byte*)pThis)[5] != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsUnderline(Style* pThis)
    {
        return ((byte*)pThis)[6] != 0;
    }

    /// <summary>
    /// Casts the first word back to the enum; values outside its named members pass through
    /// unchanged.
    /// </summary>
    internal static unsafe Justification GetJustification(Style* pThis)
    {
        return (Justification)(*(int*)pThis);
    }

    /// <summary>
    /// The three numbers sit at offsets 8, 12 and 16; StyleConstruct and StyleReset leave them
    /// unchanged.
    /// </summary>
    internal static unsafe int GetFirstNumber(Style* pThis)
    {
        return *(int*)((byte*)pThis + 8);
    }

    internal static unsafe int GetThirdNumber(Style* pThis)
    {
        return *(int*)((byte*)pThis + 16);
    }

    internal static unsafe int GetSecondNumber(Style* pThis)
    {
        return *(int*)((byte*)pThis + 12);
    }

    /// <summary>
    /// Byte 7, which StyleConstruct and StyleReset set to 1.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsFlagSet(Style* pThis)
    {
        return ((byte*)pThis)[7] != 0;
    }

    /// <summary>
    /// Puts the character on the stream at offset 4 when its code point is below 128; other code
    /// points write nothing.
    /// </summary>
    internal static unsafe void TextWriterWriteCharacter(DoxEngine.TextWriter* pThis, UnicodeCharacter* character)
    {
        int num = *(int*)character;
        if (num < 128)
        {
            OutputStreamPutChar((std.OutputStream*)*(int*)((byte*)pThis + 4), (sbyte)num);
        }
    }

    /// <summary>
    /// Writes nothing while the flag byte at offset 8 is set.
    /// </summary>
    internal static unsafe void TextWriterWriteBreak(DoxEngine.TextWriter* pThis, BreakType type)
    {
        if (((byte*)pThis)[8] == 0)
        {
            switch (type)
            {
                // A page break writes one newline (10).
                case BreakType.Pagebreak:
                    {
                        OutputStreamPutChar((std.OutputStream*)*(int*)((byte*)pThis + 4), 10);
                        break;
                    }

                // A column break writes two newlines. Any other break type falls through the
                // switch and writes nothing.
                case BreakType.Columnbreak:
                    {
                        OutputStreamPutChar((std.OutputStream*)*(int*)((byte*)pThis + 4), 10);
                        OutputStreamPutChar((std.OutputStream*)*(int*)((byte*)pThis + 4), 10);
                        break;
                    }
            }
        }
    }

    /// <summary>
    /// Style changes are ignored by the text writer.
    /// </summary>
    internal static unsafe void TextWriterSetStyle(DoxEngine.TextWriter* pThis, Style* newStyle)
    {
    }

    /// <summary>
    /// Stores the code point as given; the uint is reinterpreted as int.
    /// </summary>
    internal static unsafe UnicodeCharacter* UnicodeCharacterConstruct(UnicodeCharacter* pThis, uint initialCharacter)
    {
        *(int*)pThis = (int)initialCharacter;
        return pThis;
    }

    /// <summary>
    /// The sbyte is sign-extended, so a byte written as -23 is stored as -23, which IsAscii treats
    /// as below 128.
    /// </summary>
    internal static unsafe UnicodeCharacter* UnicodeCharacterConstruct(UnicodeCharacter* pThis, sbyte initialCharacter)
    {
        *(int*)pThis = initialCharacter;
        return pThis;
    }

    /// <summary>
    /// True for any stored value below 128, including negative ones.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsAscii(UnicodeCharacter* pThis)
    {
        return *(int*)pThis < 128;
    }

    /// <summary>
    /// Keeps only the low byte of the code point. Example: 65 gives 65, and 300 gives 44.
    /// </summary>
    internal static unsafe sbyte ToAnsi(UnicodeCharacter* pThis)
    {
        return (sbyte)(*(int*)pThis);
    }

    /// <summary>
    /// Returns the stored code point as is.
    /// </summary>
    internal static unsafe int GetCodePoint(UnicodeCharacter* pThis)
    {
        return *(int*)pThis;
    }
}
