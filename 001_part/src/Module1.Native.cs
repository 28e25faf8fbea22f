// The other half of Module1: the module's native globals and native functions that Module1.cs
// uses. Their code is the module's native half, which is not in this repository.
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using CrtImplementationDetails;
using DoxEngine;

internal unsafe partial class Module1
{
    /// <summary>
    /// Starts at uint.MaxValue rather than the 0 a static uint gets by default, so a stored 0 can
    /// be told apart from a value never assigned.
    /// </summary>
    internal static uint __native_dllmain_reason = uint.MaxValue;
    /// <summary>
    /// Has its own uint.MaxValue starting value, independent of the field above.
    /// </summary>
    internal static uint __native_vcclrit_reason = uint.MaxValue;
    /// <summary>
    /// Left at the enum's default, which is __native_startup_state_uninitialized because that is
    /// the enum's only member and has value 0.
    /// </summary>
    internal static __enative_startup_state __native_startup_state;
    /// <summary>
    /// These four flags and the int after them have no initializer, so each starts as false or 0.
    /// </summary>
    internal static bool hk;
    internal static bool hl;
    internal static bool hm;
    internal static bool hv;
    internal static int hn;
    /// <summary>
    /// Points at a slot that holds a function pointer taking no arguments and returning nothing,
    /// the same type that _atexit_m_appdomain accepts; this field and the next start null, so
    /// neither may be dereferenced before it is assigned.
    /// </summary>
    internal static unsafe delegate*<void>* __onexitbegin_m;
    internal static unsafe delegate*<void>* __onexitend_m;
    /// <summary>
    /// Unsigned, so it starts at 0 and cannot go negative: subtracting 1 from 0 wraps to
    /// uint.MaxValue.
    /// </summary>
    internal static uint __exit_list_size_m;

    /// <summary>
    /// Each declaration below follows the same pattern. Being extern with
    /// MethodImplOptions.Unmanaged, the body is native code bound inside the same image rather than
    /// IL or a DllImport. PreserveSig passes the native return value back unchanged instead of
    /// turning it into an exception. SuppressUnmanagedCodeSecurity skips the security stack walk on
    /// each call. MarshalAs(U1) reads a bool result as one byte, nonzero meaning true; without it
    /// the default four-byte BOOL would be read.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static bool acv();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static bool acw();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void acz();

    /// <summary>
    /// The LanguageSupport instance is passed explicitly as pThis; sizeof(LanguageSupport) is 4, so
    /// the pointer must address at least 4 bytes.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void ado(LanguageSupport* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void adr();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void aec();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [return: MarshalAs(UnmanagedType.U1)]
    public extern static bool aed();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void aeh();

    /// <summary>
    /// Takes a 4-byte GcRoot by address together with a managed object reference in one unmanaged
    /// call.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void aep(GcRoot* root, object value);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void _app_exit_callback();

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void _exit_callback();

    /// <summary>
    /// The argument has the same delegate*&lt;void&gt; type as the slots __onexitbegin_m and
    /// __onexitend_m point at.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void _atexit_m_appdomain(delegate*<void> function);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void HandleVectorLengthError();

    /// <summary>
    /// Each allocator function takes the allocator as pThis plus an element count and returns a
    /// pointer typed to the element. The allocator structs are 1 byte, so pThis only needs an
    /// address. The count is unsigned, so an int of -1 cast to it becomes a request for 4294967295
    /// elements.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe IntPtrHandle* HandleAllocatorAllocate(std.HandleAllocator* pThis, uint count);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void CharacterMapVectorLengthError();

    /// <summary>
    /// The result is typed HtmlCharacterMap*, so pointer arithmetic on it steps 8 bytes per
    /// element: result + 3 lies 24 bytes past result.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe HtmlCharacterMap* CharacterMapAllocatorAllocate(std.CharacterMapAllocator* pThis, uint count);

    /// <summary>
    /// Both pointers address 8-byte HtmlCharacterMap values.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void HtmlCharacterMapCopyConstruct(HtmlCharacterMap* _Ptr, HtmlCharacterMap* _Val);

    /// <summary>
    /// Both arguments point at 16-byte CharacterMapVector values.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void CharacterMapVectorCopyConstruct(std.CharacterMapVector* pThis, std.CharacterMapVector* _Right);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void CommandVectorLengthError();

    /// <summary>
    /// The result is typed RtfCommandElement*, so pointer arithmetic on it moves 8 bytes per
    /// element.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe RtfCommandElement* CommandAllocatorAllocate(std.CommandAllocator* pThis, uint count);

    /// <summary>
    /// Both arguments point at 16-byte CommandVector values.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void CommandVectorCopyConstruct(std.CommandVector* pThis, std.CommandVector* _Right);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static void IntVectorLengthError();

    /// <summary>
    /// The result is typed int*, so pointer arithmetic on it moves 4 bytes per element.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe int* IntAllocatorAllocate(std.IntAllocator* pThis, uint count);

    /// <summary>
    /// Works on an HtmlWriter given by address; that struct is 20 bytes.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void amv(HtmlWriter* pThis);

    /// <summary>
    /// The storage comes in as pThis and a typed pointer is returned. Since sizeof(HtmlWriter) is
    /// 20, a local HtmlWriter or a 20-byte stackalloc is large enough to pass.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe HtmlWriter* HtmlWriterConstruct(HtmlWriter* pThis, std.OutputStream* stream);

    /// <summary>
    /// The storage comes in as pThis, and sizeof(RtfReader) is 32 bytes. WriterInterface has no
    /// declared size, so it can only be passed by address here, never by value.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe RtfReader* RtfReaderConstruct(RtfReader* pThis, std.InputStream* stream, WriterInterface* writer);

    /// <summary>
    /// Works on a 32-byte RtfReader given by address.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void auq(RtfReader* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void auw(RtfReader* pThis);

    /// <summary>
    /// The character is a signed byte, so a byte above 127 arrives as a negative value: 0xE9 is
    /// passed as -23.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void OutputStreamInsertChar(std.OutputStream* stream, sbyte character);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void StyleDequeCopyConstruct(std.StyleDeque* pThis, std.StyleDeque* _Right);

    /// <summary>
    /// The result is a pointer to a 52-byte RtfStyle, not a copy of it.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe RtfStyle* StyleDequeBack(std.StyleDeque* pThis);

    /// <summary>
    /// The style is passed by address, so the 52-byte RtfStyle is not copied onto the argument
    /// list.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void StyleDequePushBack(std.StyleDeque* pThis, RtfStyle* _Val);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void StyleDequePopBack(std.StyleDeque* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void StyleDequeTidy(std.StyleDeque* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void RtfStyleCopyConstruct(RtfStyle* _Ptr, RtfStyle* _Val);

    /// <summary>
    /// The iterator is given by address; StyleDequeConstIterator is 12 bytes.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe RtfStyle* StyleDequeConstIteratorValue(std.StyleDequeConstIterator* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe RtfStyle* UncheckedStyleConstIteratorValue(std.UncheckedStyleConstIterator* pThis);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void IntVectorBaseCopyConstruct(std.IntVectorBase* pThis, std.IntVectorBase* _Right);

    /// <summary>
    /// The value is taken by address, so a caller pushing a local int passes &amp;x rather than x.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void IntVectorPushBack(std.IntVectorBase* pThis, int* _Val);

    /// <summary>
    /// Works on a 16-byte IntVectorBase given by address.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public extern static unsafe void IntVectorClear(std.IntVectorBase* pThis);
}
